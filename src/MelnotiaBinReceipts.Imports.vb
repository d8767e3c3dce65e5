Option Explicit On 
Option Strict Off

Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports Microsoft.WindowsCE.Forms

Partial Public Class MelnotiaBinReceipts
    Inherits System.Windows.Forms.Form

End Class
