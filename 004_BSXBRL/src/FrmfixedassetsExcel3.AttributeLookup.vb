' Resolves attribute IDs and event kinds from the first table of _assetDataSet, reads a module's
' opening and closing period dates from GL_Period, and stores the form's asset key in
' Fixed_Assets. FindAssetValue works only on rows already loaded into _assetDataSet, picking its
' filter columns from the best_table name and returning through ByRef parameters.
' LoadDropdownItems initialises the _auditServer connection itself before its two scalar queries,
' while SaveAssetRecord runs its update through whichever RemoteServer the caller passes. Failures
' inside the Try blocks are swallowed and give empty or Nothing results, and the database methods
' share ReportSubtitle and LastMessage from App.AppSettings.
Partial Public Class FrmfixedassetsExcel3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up one attribute row in the first table of _assetDataSet and hands back its
    ''' Attributestr_ID and an event kind through the ByRef parameters, so callers read ATTB_ID and
    ''' EventType afterwards. best_table chooses which columns are filtered and TypeID supplies the
    ''' value. Every path that finds no row, meets an unknown best_table or throws leaves both
    ''' outputs as empty strings, so an empty ATTB_ID is the only not-found signal.
    ''' </summary>
    Private Sub FindAssetValue(ByVal TypeID As String, ByVal best_table As String, ByVal MethodName As String, ByRef ATTB_ID As String, ByRef EventType As String)
        ' The literal "FS" is matched as it is; any other TypeID is first passed through
        ' SessionState.ToText and matched against name and alias columns. Because TypeID is ByVal,
        ' that conversion never reaches the caller.
        If TypeID = "FS" Then
            Try
                ' Each Case has the same shape: Select the rows, take the first one returned and
                ' leave with Exit Sub, and only when the array is empty fall through to clearing
                ' both outputs. Later rows that also match are never looked at.
                Select Case best_table
                    Case "GL_Continuity_Property"
                        'depreciation
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Name = " + "'" + TypeID + "'")
                        ' With Exit Sub inside the loop, the For Each acts as "first row if any";
                        ' a zero-length array skips the body entirely.
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "MethodText"
                            Exit Sub
                        Next
                        ' Reached only when no row matched; both ByRef outputs are overwritten so
                        ' whatever the caller's variables held before does not survive.
                        ATTB_ID = ""
                        EventType = ""

                    ' Unlike the Property case, the cost and currency lookups also require
                    ' Attributestr_Level = 'Member' in this branch, while the non-FS branch below
                    ' requires 'Text' instead.
                    Case "GL_Continuity_Values"
                        'cost
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Cost_Name = '" + TypeID + "' And Attributestr_Level = 'Member'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Currency"
                        'currency
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Currency_Name = '" + TypeID + "' And Attributestr_Level = 'Member'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    ' Same filter as GL_Continuity_Property, so both return the same row for "FS";
                    ' only EventType differs, "Value" here and "MethodText" there.
                    Case "GL_Continuity_Unit_Number"
                        'UnitID
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Name = " + "'" + TypeID + "'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "Value"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    ' From here on the FS cases ignore TypeID and filter only by
                    ' Attributestr_Group, returning whichever row of that group Select yields
                    ' first.
                    Case "GL_Continuity_Depreciation"
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Group = 'Depreciation'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "MethodText"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Property_Type"
                        'PropertyType
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Group = 'Property_Type'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Property_Category"
                        'PropertyCategory
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Group = 'Property_Category'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Property_Age"
                        'PropertyAge
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Group = 'Property_Age'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    ' Additions and Disposals share the 'Movement' group and so yield the same ID;
                    ' they differ only in EventType, "MethodText" for additions and "Value" for
                    ' disposals.
                    Case "GL_Continuity_Additions"
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Group = 'Movement'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "MethodText"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Property_Sub_Category"
                        'PropertySubCategory
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Group = 'Property_Sub_Category'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Period_Duration"
                        'PropertyDuration
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Group = 'Period_Duration'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Disposals"
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Group = 'Movement'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "Value"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    ' Shares the 'Depreciation' group with GL_Continuity_Depreciation, so the ID
                    ' is the same; EventType is "Value" rather than "MethodText".
                    Case "GL_Continuity_Rate_of_Depreciation"
                        '' amortized
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Group = 'Depreciation'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "Value"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    ' MethodName is trimmed and upper-cased before the comparison, so " straight
                    ' line " matches; both the matching and non-matching paths set the same ID and
                    ' "Value", so the result does not depend on MethodName.
                    Case "GL_Continuity_Accumulated_Amortisation"
                        ''Accumulated Amortized
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Group = 'Amortisation'")
                        For Each row As DataRow In RowStatus
                            If UCase(Trim(MethodName)) = "STRAIGHT LINE" Then
                                ATTB_ID = CStr(row("Attributestr_ID"))
                                EventType = "Value"
                                Exit Sub
                            End If
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "Value"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    ' Same 'Amortisation' group as the accumulated case, so both return one ID;
                    ' this case reports "MethodText".
                    Case "GL_Continuity_Amortization_Method"
                        'Amortized method
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Group = 'Amortisation'")
                        For Each row As DataRow In RowStatus
                            If UCase(Trim(MethodName)) = "STRAIGHT LINE" Then
                                ATTB_ID = CStr(row("Attributestr_ID"))
                                EventType = "MethodText"
                                Exit Sub
                            End If
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "MethodText"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""


                    Case Else
                        ATTB_ID = ""
                        EventType = ""
                End Select

            Catch ex As Exception
                ' Any exception, such as a filter naming a column the table lacks or a value the
                ' expression parser rejects, lands here; the exception is only kept in a local and
                ' the outputs are cleared, so a failure looks the same to callers as a missing
                ' row.
                Dim exs As Exception
                exs = ex
                ATTB_ID = ""
                EventType = ""
            End Try
        Else
            ' The converted text is what every filter in this branch compares against.
            TypeID = SessionState.ToText(TypeID)
            Try
                Select Case best_table
                    Case "GL_Continuity_Property"
                        'depreciation
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Name = '" + TypeID + "' And Attributestr_Level = 'Value'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "MethodText"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Values"
                        'cost
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Cost_Name = '" + TypeID + "' And Attributestr_Level = 'Text'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Currency"
                        'Currency
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Currency_Name = '" + TypeID + "' And Attributestr_Level = 'Text'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Unit_Number"
                        'Unit_ID
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Name = '" + TypeID + "' And Attributestr_Level = 'Value'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "Value"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    ' Two-stage match: the rate name is tried first, and only when it yields no
                    ' row is Attributestr_Rate_Alias tried. Example: if no row has the converted
                    ' TypeID as its rate name but one has it as an alias, that alias row's ID is
                    ' returned with "MethodText"; if neither matches, both outputs end up empty.
                    Case "GL_Continuity_Depreciation"
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Rate_Name = '" + TypeID + "'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "MethodText"
                            Exit Sub
                        Next
                        Dim RowStatus2 As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Rate_Alias = '" + TypeID + "'")
                        For Each row As DataRow In RowStatus2
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "MethodText"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    ' The type, category and age cases use the same name-then-alias fallback, each
                    ' limited to 'Member' level rows in both stages.
                    Case "GL_Continuity_Property_Type"
                        'PropertyType
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Type_Name = '" + TypeID + "' And Attributestr_Level = 'Member'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        Dim RowStatus2 As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Type_Alias = '" + TypeID + "' And Attributestr_Level = 'Member'")
                        For Each row As DataRow In RowStatus2
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Property_Category"
                        'PropertyCategory
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Category_Name = '" + TypeID + "' And Attributestr_Level = 'Member'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        Dim RowStatus2 As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Category_Alias = '" + TypeID + "' And Attributestr_Level = 'Member'")
                        For Each row As DataRow In RowStatus2
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Property_Age"
                        'PropertyAge
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Age_Name = '" + TypeID + "' And Attributestr_Level = 'Member'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        Dim RowStatus2 As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Age_Alias = '" + TypeID + "' And Attributestr_Level = 'Member'")
                        For Each row As DataRow In RowStatus2
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    ' Additions and disposals both filter on Attributestr_Movement_Name with no
                    ' level condition, so for the same TypeID they return the same ID and differ
                    ' only in EventType.
                    Case "GL_Continuity_Additions"
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Movement_Name = '" + TypeID + "'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "MethodText"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    ' Sub-category and duration have no alias fallback: a miss on the name clears
                    ' the outputs at once.
                    Case "GL_Continuity_Property_Sub_Category"
                        'PropertySubCategory
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Sub_Category_Name = '" + TypeID + "' And Attributestr_Level = 'Member'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Period_Duration"
                        'PropertyDuration
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Duration_Name = '" + TypeID + "' And Attributestr_Level = 'Member'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = ""
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Disposals"
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Movement_Name = '" + TypeID + "'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "Value"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    ' Same rate name/alias lookup as GL_Continuity_Depreciation, returning "Value"
                    ' rather than "MethodText".
                    Case "GL_Continuity_Rate_of_Depreciation"
                        'Amortized
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Rate_Name = '" + TypeID + "'")
                        For Each row As DataRow In RowStatus
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "Value"
                            Exit Sub
                        Next
                        Dim RowStatus2 As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Rate_Alias = '" + TypeID + "'")
                        For Each row As DataRow In RowStatus2
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "Value"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    ' Both amortisation cases look for 'Method' level rows by Attributestr_Name;
                    ' as in the FS branch, MethodName is compared but either outcome sets the same
                    ' values.
                    Case "GL_Continuity_Accumulated_Amortisation"
                        'Accumulated Amortized
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Name = '" + TypeID + "' And Attributestr_Level = 'Method'")
                        For Each row As DataRow In RowStatus
                            If UCase(Trim(MethodName)) = "STRAIGHT LINE" Then
                                ATTB_ID = CStr(row("Attributestr_ID"))
                                EventType = "Value"
                                Exit Sub
                            End If
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "Value"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""

                    Case "GL_Continuity_Amortization_Method"
                        'Amortized method
                        Dim RowStatus As DataRow() = _assetDataSet.Tables(0).Select("Attributestr_Name = '" + TypeID + "' And Attributestr_Level = 'Method'")
                        For Each row As DataRow In RowStatus
                            If UCase(Trim(MethodName)) = "STRAIGHT LINE" Then
                                ATTB_ID = CStr(row("Attributestr_ID"))
                                EventType = "MethodText"
                                Exit Sub
                            End If
                            ATTB_ID = CStr(row("Attributestr_ID"))
                            EventType = "MethodText"
                            Exit Sub
                        Next
                        ATTB_ID = ""
                        EventType = ""


                    ' An unrecognised best_table gives empty outputs without querying the table.
                    Case Else
                        ATTB_ID = ""
                        EventType = ""
                End Select

            Catch ex As Exception
                ' Same handling as the FS branch: any failure yields two empty strings.
                Dim exs As Exception
                exs = ex
                ATTB_ID = ""
                EventType = ""
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Returns a two-item ArrayList for moduleName: index 0 holds the 'Day1' period date and index
    ''' 1 the 'Day2' date, both read from GL_Period rows in data group 'fxd'. The connection on
    ''' _auditServer is initialised on every call, so callers need no prior setup.
    ''' </summary>
    Private Function LoadDropdownItems(ByVal moduleName As String) As ArrayList
        ' The connection text is built by appending the user name and ";Persist Security
        ' Info=False" to ReportFileName, and ReportSubtitle is passed here and again to each
        ' query. This call sits before the Try, so a failure here propagates to the caller.
        _auditServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.AppSettings.ReportFileName & App.AppSettings.UserName & ";Persist Security Info=False", App.AppPaths2.GetDataPath(), 0)
        ' Left unassigned, so the final Return gives Nothing whenever the Try block throws.
        Dim arl As ArrayList
        Dim strsql As String = ""
        Dim strsql_late As String = ""
        Dim Day1 As String = ""
        Dim Day2 As String = ""
        Try

            ' The literal "Reg 2017" and any numeric setting of 2017 or above build identical
            ' queries. Example: "2018" converts to 2018, which is >= 2017; "2016" leaves both
            ' query strings empty; any other non-numeric text makes CInt throw, and the method
            ' returns Nothing.
            If App.AppSettings.DefaultDateFormat = "Reg 2017" Then
                'fxdOpeningBalance
                strsql = "Select Period_Date From GL_Period Where Data_Group = 'fxd' And Extra = 'Day1' And Module = '" & Replace(moduleName, "'", "''") & "'"
                'fxdClosingBalance
                strsql_late = "Select Period_Date From GL_Period Where Data_Group = 'fxd' And Extra = 'Day2' And Module = '" & Replace(moduleName, "'", "''") & "'"
            Else
                ' CInt is reached only when the setting is not "Reg 2017", so that literal never
                ' goes through the numeric conversion.
                If CInt(App.AppSettings.DefaultDateFormat) >= 2017 Then
                    'fxdOpeningBalance
                    strsql = "Select Period_Date From GL_Period Where Data_Group = 'fxd' And Extra = 'Day1' And Module = '" & Replace(moduleName, "'", "''") & "'"
                    'fxdClosingBalance
                    strsql_late = "Select Period_Date From GL_Period Where Data_Group = 'fxd' And Extra = 'Day2' And Module = '" & Replace(moduleName, "'", "''") & "'"
                End If
            End If



            ' Both scalar queries run one after the other through _auditServer; moduleName was
            ' embedded with each apostrophe doubled, so a module such as Plant's is sent as
            ' 'Plant''s'.
            Dim ds As Object = _auditServer.executeScalarNew(App.AppSettings.ReportSubtitle, strsql, App.AppSettings.LastMessage, Nothing)
            Dim ds_late As Object = _auditServer.executeScalarNew(App.AppSettings.ReportSubtitle, strsql_late, App.AppSettings.LastMessage, Nothing)
            ' Only the opening-date result is checked: when it is Nothing both dates stay empty
            ' strings, even if the closing query did return a value.
            If ds IsNot Nothing Then
                Day1 = CStr(ds)
                Day2 = CStr(ds_late)
            End If


            ' ArrayList.Add returns the new index, so indexDay1 is 0 and indexDay2 is 1; this
            ' insertion order fixes which slot holds which date.
            Dim arSort As ArrayList = New ArrayList()
            Dim indexDay1 As Integer = arSort.Add(Day1)
            Dim indexDay2 As Integer = arSort.Add(Day2)
            Return arSort
        Catch ex As Exception
            ' The exception is swallowed and control falls through to the Return below.
            Dim exs As Exception
            exs = ex
        End Try
        Return arl
    End Function

    ''' <summary>
    ''' Writes the form's _assetKey into Fixed_Assets for one profile through the RemoteServer
    ''' passed in, reporting failure only by showing App.AppSettings.LastMessage. The function has
    ''' no Return statement, so what it returns is Nothing.
    ''' </summary>
    Private Function SaveAssetRecord(ByVal remote As RemoteClass.RemoteServer) As Object
        Dim ProfileNo As Integer = 0
        ' The profile number comes from WebCombo1: index 0 uses DefaultNumberFormat, any other
        ' index uses DefaultDateFormat. These CInt conversions sit outside the Try, so a
        ' non-numeric setting throws to the caller instead of being swallowed.
        If WebCombo1.SelectedIndex = 0 Then
            ProfileNo = CInt(App.AppSettings.DefaultNumberFormat)
        Else
            ProfileNo = CInt(App.AppSettings.DefaultDateFormat)
        End If
        Try
            ' _assetKey has its apostrophes doubled inside the quoted literal; ProfileNo is an
            ' Integer, so it is concatenated without quotes.
            Dim SQLString As String = "Update Fixed_Assets Set Asset_Key = '" & Replace(_assetKey, "'", "''") & "' Where Profile_No = " & ProfileNo
            ' Success means exactly one row updated and a blank LastMessage; both conditions are
            ' evaluated. Example: an update touching 0 rows, or 2 rows sharing the Profile_No,
            ' shows the message box even when LastMessage is empty.
            If Not (remote.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, SQLString, App.AppSettings.LastMessage, Nothing) = 1 And Trim(App.AppSettings.LastMessage) = "") Then
                Dim DataStatus As DialogResult = MessageBox.Show(App.AppSettings.LastMessage)
            End If
        Catch ex As Exception
            ' Exceptions from the update are swallowed here without any message being shown.
            Dim exs As Exception
            exs = ex
        End Try

    End Function

End Class
