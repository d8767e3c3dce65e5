' Holds a threading timer and a Windows Forms timer as public fields.
Imports System.Threading


Public Class RadTimer

    Public mtmr As Threading.Timer

    Public mtmrwin As System.Windows.Forms.Timer

End Class
