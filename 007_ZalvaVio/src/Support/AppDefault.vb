''' <summary>
''' The plug-in's in-memory defaults that the settings dialog sets for this session (no part holds
''' it; written from its callers, AppSettings' load and accept).
''' </summary>
Public Module AppDefault

    ''' <summary>Force literal object layer import (the settings dialog's LayLit box); off until set.</summary>
    Public LayLitObj As Boolean

End Module
