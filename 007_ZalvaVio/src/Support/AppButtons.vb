''' <summary>The help topics of the toolbar buttons whose commands name their button (SetCommandHelp): each button's command.</summary>
Public Module AppButtons
  Public Const BtnExtEnd As String = "PthSegAdj"
  Public Const BtnRemArc As String = "PthRemArc"
  Public Const BtnResArc As String = "PthResArc"
  Public Const BtnRevFig As String = "PthSegRev"
  Public Const BtnSclFig As String = "PthSclOpt"
End Module
