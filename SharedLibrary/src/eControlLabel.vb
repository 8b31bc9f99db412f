' A label linked to another control. A left click or the label's mnemonic moves focus to the
' linked control, and the label follows that control's Enabled and Visible changes through event
' handlers. Caption holds a DualStrings value, and its ToString becomes the label's Text. The
' Control setter detaches its handlers from the old control before attaching them to the new one,
' and Dispose detaches them again so the linked control stops calling into a disposed label.
Imports System.ComponentModel
Imports SharedLibraryShared

<DefaultProperty("Caption")> Public Class eControlLabel
    Inherits Label
    Implements ICaptionSupport

#Region " Members "
    Private gCaption As DualStrings
    Private gAssociatedInternally As Boolean
    Private gControl As Control
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()

    End Sub
#End Region

#Region " Control Properties "

    <DefaultValue(CType(Nothing, String))> _
    Public Property Control() As Control
        Get
            Return gControl
        End Get
        Set(ByVal Value As Control)
            ' While the internal-association flag is true, assignments are silently ignored and
            ' the current link is kept.
            If (gAssociatedInternally) Then
                Return
            End If

            ' Reassigning the same control returns early, which prevents a second set of handlers
            ' from being attached.
            If (gControl Is Value) Then
                Return
            End If

            ' Handlers must come off the previous control first, or it would keep toggling this
            ' label after being replaced.
            If (Not (gControl) Is Nothing) Then
                RemoveHandler gControl.VisibleChanged, AddressOf Me.OnControlVisibleChanged
                RemoveHandler gControl.EnabledChanged, AddressOf Me.OnControlEnabledChanged
            End If

            gControl = Value

            If (Not (gControl) Is Nothing) Then
                AddHandler gControl.EnabledChanged, AddressOf Me.OnControlEnabledChanged
                AddHandler gControl.VisibleChanged, AddressOf Me.OnControlVisibleChanged
                ' The initial sync copies only Enabled, so Visible follows the control only after
                ' its next VisibleChanged event.
                SetStateByControlState()
            End If
        End Set
    End Property ' Control

    Private Sub ActivateAssociatedControl()
        If Not (gControl Is Nothing) Then
            gControl.Focus()
        End If
    End Sub ' ActivateAssociatedControl

    Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean

        ' Focus moves to the linked control only when the base label accepts the mnemonic
        ' character.
        If (MyBase.ProcessMnemonic(charCode)) Then
            ActivateAssociatedControl()
            Return True
        End If

        Return False

    End Function ' ProcessMnemonic

    ' Raises the OnMouseDown event.
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' Only the left button focuses the linked control. The base call still runs for every
        ' button, so MouseDown is raised as usual.
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            ActivateAssociatedControl()
        End If
        MyBase.OnMouseDown(e)
    End Sub ' OnMouseDown

    Private Sub OnControlVisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' These handlers read gControl without a null check, which works only because they are
        ' attached only while gControl is set.
        Me.Visible = gControl.Visible
    End Sub ' OnControlVisibleChanged

    Private Sub OnControlEnabledChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Me.Enabled <> gControl.Enabled Then
            Me.Enabled = gControl.Enabled
        End If
    End Sub ' OnControlEnabledChanged
#End Region

#Region " Overriden methods "
    Protected Overrides ReadOnly Property DefaultSize() As Size
        Get
            ' A new label dropped on a form starts at 75 by 14 pixels.
            Return New Size(75, 14)
        End Get
    End Property
#End Region

    Private Sub SetStateByControlState()
        Me.Enabled = gControl.Enabled
    End Sub ' SetStateByControlState

    Private Sub OnCustomizerCustomizationApplied(ByVal sender As Object)
        If Not (gControl Is Nothing) Then
            gControl.Visible = Me.Visible
        End If
    End Sub ' OnCustomizerCustomizationApplied

    Private Function PrepareCaptionStringForColon(ByVal pNewValue As String, ByVal pOriginalValue As String) As String
        ' Appends a colon when the new value is non-empty, ends in neither "." nor ":", and does
        ' not equal the original value plus one character. For example, "Name" with original "Old"
        ' becomes "Name:", while "Name" with original "Nam" is returned unchanged. In VB,
        ' comparing to Nothing treats an empty string as Nothing, so the Substring calls never run
        ' on an empty value.
        If pNewValue <> Nothing AndAlso pNewValue.Substring(pNewValue.Length - 1) <> "." AndAlso pNewValue.Substring(pNewValue.Length - 1) <> ":" AndAlso pNewValue.Substring(0, Math.Max(1, pNewValue.Length() - 1)) <> pOriginalValue Then
            Return pNewValue & ":"
        End If
        Return pNewValue
    End Function

    ''' <summary>
    ''' The designer finds ShouldSerializeCaption and ResetCaption by name. Caption is always
    ''' written to designer code, and Reset restores DualStrings.Empty.
    ''' </summary>
    Private Function ShouldSerializeCaption() As Boolean
        Return True
    End Function

    Private Sub ResetCaption()
        Caption = DualStrings.Empty
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (gControl Is Nothing) Then
                RemoveHandler gControl.VisibleChanged, AddressOf OnControlVisibleChanged
                RemoveHandler gControl.EnabledChanged, AddressOf OnControlEnabledChanged
                gControl = Nothing
            End If

            gControl = Nothing
            gAssociatedInternally = False
        End If
        MyBase.Dispose(disposing)

    End Sub

#Region "ICaptionSupport implementation"

    Public Overloads Property Caption() As DualStrings Implements ICaptionSupport.Caption
        Get
            Return gCaption
        End Get
        Set(ByVal Value As DualStrings)
            gCaption = Value
            ' Text is rebuilt from the caption on every assignment, so Caption is the value that
            ' drives what the label shows.
            Text = gCaption.ToString
        End Set
    End Property

    ''' <summary>
    ''' Text is hidden from the property grid and not serialized, which leaves Caption as the only
    ''' persisted source of the label's text.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overloads Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal pValue As String)
            MyBase.Text = pValue
        End Set
    End Property


#End Region

End Class
