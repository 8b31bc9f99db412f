' Declares some of the contract form's label and date-box controls and overrides Dispose so the
' form's component container is released before the base form disposes itself.
Imports System.ComponentModel
Imports SharedLibrary

Partial Public Class frmContracts
    Inherits MRForm

#Region "Variables"
    'Required by the Windows Form Designer

    Private WithEvents lblOwner As LinkLabel
    Private WithEvents lblPeriod As eControlLabel
    Private WithEvents Label5 As SharedLibrary.eControlLabel
#End Region

#Region "Form"

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The container can be Nothing if no components were added, so it is checked first.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both disposal paths, so the base form's cleanup always happens.
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents lblToDate As SharedLibrary.eControlLabel
    Private WithEvents lblFromDate As SharedLibrary.eControlLabel
    Private WithEvents txtToDate As EvvaDor.DateBox
    Private WithEvents Label6 As SharedLibrary.eControlLabel
    Private WithEvents txtFromDate As EvvaDor.DateBox

#End Region

End Class
