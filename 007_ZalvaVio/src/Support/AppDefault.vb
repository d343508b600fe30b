''' <summary>
''' The plug-in's in-memory defaults that the settings dialog (its load and accept) sets for this
''' session.
''' </summary>
Public Module AppDefault

    ''' <summary>Force literal object layer import (the settings dialog's LayLit box); off until set.</summary>
    Public LayLitObj As Boolean

End Module
