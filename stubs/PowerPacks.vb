' A stand-in for Microsoft.VisualBasic.PowerPacks (the PrintForm component), which can't be had
' here. It has only what ALNENOR uses: the PrintForm type of one field; no member of it is called.
Option Strict On

Namespace Global.Microsoft.VisualBasic.PowerPacks.Printing

    Public Class PrintForm
        Inherits System.ComponentModel.Component
    End Class

End Namespace
