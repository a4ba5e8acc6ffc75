Imports BSXBRL
Namespace Global.App
''' <summary>
''' Holds one shared reference per window, so every part of the application reaches the same
''' instance. Each field starts as Nothing, because nothing here creates a form.
''' </summary>
Friend Module FormRegistry

    ''' <summary>
    ''' Check a field for Nothing or a disposed form before you use it. A closed form cannot be
    ''' shown again and must be replaced with a new instance. Assigning a new instance does not
    ''' close or dispose the one it replaces, so close the old form first if it is still open.
    ''' SharedObject is typed Object, not a form, so calls made through it are late bound and
    ''' checked only at run time.
    ''' </summary>
    Public AddOrReplaceForm As Frm_AddOrReplace,
        SplashForm As Frm_Splash,
        MainForm As frm_Main,
        CompanyMasterForm As Frm_CompanyMas,
        AuditMasterForm As Frm_AuditMaster,
        DirectorMasterForm As Frm_DirectorMas,
        DirectorMaster2015Form As Frm_DirectorMas_2015,
        TagNotesForm As frm_TagNotes,
        PropertyForm As Frm_Property,
        OpacityForm As Frm_Opacity,
        NewTagging1Form As frm_NewTagging1,
        ScheduleNoForm As frm_ScheduleNo,
        FixedAssetsExcelForm As frm_FixedAssetsExcel,
        FixedAssetsExcel2Form As frm_FixedAssetsExcel2,
        FixedAssetsExcel3Form As FrmfixedassetsExcel3,
        FillTupleForm As frm_FillTouple,
        DirectorTupleForm As frm_DirectorTuple,
        GenerateXml2011Form As frm_GenerateXml2011,
        CalculatorForm As frmCalculator1,
        DeleteCompanyForm As Frm_DelCompany,
        ConfirmPasswordForm As Frm_ConfirmPWD,
        TagMapNodesForm As Frm_TagMapNodes,
        NoteForm As frm_Note,
        ShowControlForm As frm_ShowCtlr,
        LoginForm As Object,
        CompanyBackupForm As frm_CompBackup,
        AddFootNoteForm As frm_AddFootNote,
        DesignationMasterForm As Frm_Designationmas,
        ProxySettingsForm As Frm_ProxySettings,
        AuditorForm As frm_auditor,
        OtherSettingsForm As Frm_OtherSettings,
        AdvanceSettingsForm As Frm_AdvanceSettings,
        ImportXmlForm As frm_ImportXML,
        TagTrialForm As frm_TagTrial,
        UnitMasterForm As Frm_UnitMaster,
        SelectCompanyForm As Frm_SelectComp,
        ConCompSelectorForm As Frm_ConCompSelector,
        VoucherDetailsForm As FrmVoucherDetails,
        MultiVoucherForm As Frm_MultiVoucher,
        ShowDetailsConsolidationForm As Frm_ShowDetailsConsolidation,
        WordForm As Frm_Word,
        WordRevForm As Frm_WordRev,
        SharedObject As Object,
        WorddocForm As Frm_worddoc,
        CustomTaggingForm As frm_cstmTagging,
        AddTrailFootNote2013Form As frm_AddTrailFootNote2013,
        AddTrailFootNoteForm As frm_AddTrailFootNote,
        SplitEntryForm As Frm_SplitEntry,
        AddElementForm As frm_AddElement,
        CustomCalcForm As Frm_CustomCalNew,
        MandatoryElementForm As Frm_MandatoryElement,
        HelpVideoDemoForm As frm_HelpVideoDemo,
        DesignForm As Frm_Design,
        ExcelForm As Frm_Excel,
        SelectYearForm As Frm_SelectYear,
        ShareCapitalDetailsForm As Frm_Detailsofsharecapital,
        DirectorListForm As FrmDirectorList,
        FillTypedTableForm As Frm_FillTypedTable,
        GenerateXml2012To14Form As frm_GenerateXml2012_14,
        GenerateXml2015Form As frm_GenerateXml2015,
        GenerateXml2017Form As frm_GenerateXml2017,
        GenerateXmlNewCiForm As frm_GenerateXmlNewCi,
        ReconciliationForm As frm_Reconcillation,
        Reconciliation2015Form As frm_Reconcillation_2015,
        AppMoneyForm As frm_AppMoney,
        ShareHoldingForm As Frm_ShareHolding,
        TextBlockForm As Frm_txtblock,
        CreateAccountForm As frm_CreateAccount,
        FooterMasterForm As frm_FooterMaster,
        TaxonomyLeftForm As frm_TaxonomyLeft,
        MainWordForm As frm_MainWord,
        NotesTaggingForm As frm_NotesTagging,
        NotesControlForm As frm_NotesControl,
        NotesControlDevForm As frm_NotesControlDev,
        NotesControlNewForm As frm_NotesControlNew,
        TaxTagForm As frm_TaxTag,
        CaptchaForm As frm_captcha,
        NewSelectNodeNew2017Form As Frm_NewSelectNodeNew2017,
        MdiForm As frm_MDI,
        DocForm As frm_Doc,
        ListOfDocsForm As frm_ListOfDocs,
        TaxonomyForm As frm_Taxonomy,
        TagMdiForm As frm_TagMdi,
        WhetherMandatoryForm As Frm_WhetherMandatory

    ''' <summary>The main window under the name some forms use for it; it reads MainForm.</summary>
    Public ReadOnly Property LicenseConfig As frm_Main
        Get
            Return MainForm
        End Get
    End Property

End Module

End Namespace
