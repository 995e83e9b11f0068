' Windows form whose constructor builds its controls through InitializeComponent and whose Dispose
' releases its component container.
Option Explicit On
Imports System.IO.Ports
Imports System.ComponentModel
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' An upper bound of 145 gives 146 bytes, indexed 0 through 145.
    ''' </summary>
    Dim CAL_DATES(145) As Byte
    Dim Data(40) As Byte

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on explicit disposal, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
