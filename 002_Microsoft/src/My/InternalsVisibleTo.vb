' 004's copy of the same web-service proxy raises this library's *CompletedEventArgs, whose constructors are Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("BSXBRL")>
