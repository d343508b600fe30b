' Stand-in for the maker's support library DotNetSupp (not to be had): TabControlX, the tab
' control that ZalvaVio's dialogs place. A plain tab control; its pages, selection and events
' are those of TabControl.
Imports System.Windows.Forms

Public Class TabControlX
    Inherits TabControl

End Class
