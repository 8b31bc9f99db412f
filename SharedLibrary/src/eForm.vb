' Lays a form out to match the application's language, mirroring it between right-to-left and
' left-to-right whenever the direction it asks for disagrees with SLConstants.IsArabic. The
' controls are gathered once, on first showing or in ShowDialog. PrepareLayout then walks that
' list to swap docks and single-side anchors, mirror control positions and the form's position,
' and refresh DualStrings captions, and it runs again when the language changes.
' gVisibleChangedInternally makes SetVisibleCore drop visibility requests while the layout is
' changing. Modal dialogs also hold a button's DialogResult until its Click handlers have run, and
' are disposed at the next idle moment after closing.
Imports SharedLibraryShared.eTableBasics
Imports SharedLibraryShared.eTableObjects
Imports TransactionsLayer
Imports MainLayer
Imports SharedLibraryShared
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Windows.Forms.DataBindings
Imports System.Windows.Forms.Design

Partial Public Class eForm
   Inherits System.Windows.Forms.Form
   Implements ICaptionSupport

   ''' <summary>
   ''' Bit flags choosing the steps of PrepareLayout; the values are 1, 2, 4 and 8, so All is 15 and
   ''' AllExceptFormLocation is 13, clearing only the form-location bit.
   ''' </summary>
   Public Enum PrepareLayoutFlags

      All = (PrepareRightToLeft Or PrepareFormLocation Or PrepareControLocations Or PrepareAchorAndDock)
      AllExceptFormLocation = (All And Not PrepareFormLocation)

      PrepareRightToLeft = 1
      PrepareFormLocation = (PrepareRightToLeft * 2)
      PrepareControLocations = (PrepareRightToLeft * 4)
      PrepareAchorAndDock = (PrepareRightToLeft * 8)

   End Enum

   ''' <summary>
   ''' Raised when the system close command arrives; a handler that sets Enforce to True turns off
   ''' CausesValidation on every child control before the close proceeds.
   ''' </summary>
   Public Event WillClose(ByRef Enforce As Boolean)

   Private gCaption As DualStrings
   Private gAllControls As ArrayList
   Private gVisibleChangedInternally As Boolean
   Private gRightToLeft As System.Windows.Forms.RightToLeft = Windows.Forms.RightToLeft.Yes
   Private gIsDialog As Boolean
   Private gPreviouslyLoaded As Boolean
   Private gButtonDialogResult As DialogResult
   Private gSettingDialogResult As Boolean

   ''' <summary>
   ''' Only WM_SYSCOMMAND with SC_CLOSE is inspected, and every message, that one included, still
   ''' goes to the base procedure, so WillClose can prepare a close but cannot cancel it.
   ''' </summary>
   Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
      Const WM_SYSCOMMAND As Integer = &H112
      Const SC_CLOSE As Integer = &HF060
      Select Case m.Msg
         Case WM_SYSCOMMAND
            Select Case m.WParam.ToInt32
               Case SC_CLOSE
                  Dim Enforce As Boolean
                  RaiseEvent WillClose(Enforce)
                  If Enforce Then
                     DisableValidationOnControls()
                  End If
            End Select
      End Select
      MyBase.WndProc(m)
   End Sub

   ''' <summary>
   ''' Gathers the children into a fresh Collection rather than using gAllControls, so it does not
   ''' depend on the form having been shown.
   ''' </summary>
   Private Sub DisableValidationOnControls()
      Dim currentObject As Control
      Dim aColl As New Collection
      GetAllChildControls(Me, aColl)
      For Each currentObject In aColl
         currentObject.CausesValidation = False
      Next
   End Sub

   Public Property Caption() As DualStrings Implements ICaptionSupport.Caption
      Get
         Return gCaption
      End Get
      Set(ByVal value As DualStrings)
         ' The window text follows the caption; OnRightToLeftChanged reapplies it after each
         ' direction change.
         gCaption = value
         Me.Text = gCaption.ToString
      End Set
   End Property

   Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
      ' At design time, text typed into the designer seeds the Arabic string of a caption that is
      ' still empty.
      If SLConstants.DesignTime AndAlso gCaption.Equals(DualStrings.Empty) Then
         gCaption.ArabicString = Me.Text
      End If
      MyBase.OnTextChanged(e)
   End Sub

   ''' <summary>
   ''' Derived forms return True to exempt themselves from PrepareLayout, so they are never
   ''' mirrored, neither on loading nor on a language change.
   ''' </summary>
   Protected Overridable ReadOnly Property IsFixedLayout() As Boolean
      Get
         Return False
      End Get
   End Property

   Public Overloads Sub PrepareLayout()
      PrepareLayout(PrepareLayoutFlags.All)
   End Sub

   ''' <summary>
   ''' The requested direction is matched to the language first; anchors, docks and control
   ''' positions are mirrored only when that actually changed, so a repeated call under the same
   ''' language leaves controls where they are.
   ''' </summary>
   Private Overloads Sub PrepareLayout(ByVal pFlags As PrepareLayoutFlags)

      If Me.IsFixedLayout Then Exit Sub
      ' A form never shown has gathered no controls yet (a report viewer that found no data, a
      ' hidden MDI child); OnLoading lays it out in the language of the moment when it is shown.
      If gAllControls Is Nothing Then Exit Sub

      Try
         ' The container is hidden here and shown again in the Finally block; both calls happen
         ' while gVisibleChangedInternally is False, so SetVisibleCore lets them through.
         If Me.IsMdiContainer Then
            Me.Hide()
         End If
         ' While True, SetVisibleCore ignores every request, so visibility changes made by the
         ' steps below have no effect on the window.
         gVisibleChangedInternally = True

         Dim aNeedsDirectionChange As Boolean

         If (pFlags And PrepareLayoutFlags.PrepareRightToLeft) = PrepareLayoutFlags.PrepareRightToLeft Then
            ' Setting RightToLeft through the override stores the value in gRightToLeft and, since
            ' it now agrees with the language, applies it to the base form; later calls therefore
            ' find no difference.
            If IsFormLayoutDiffersFromApplicationLayout() Then
               If SLConstants.IsArabic Then
                  Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
               Else
                  Me.RightToLeft = System.Windows.Forms.RightToLeft.No
               End If
               aNeedsDirectionChange = True
            End If
         End If

         ' Each eForm child is laid out in full by its container, since children skip the language
         ' event themselves; a child never shown exits at once.
         If Me.IsMdiContainer Then
            Dim aMdiChildren() As Form = Me.MdiChildren
            If aMdiChildren IsNot Nothing Then
               Dim aVirtualMaxRowIndex As Int32 = aMdiChildren.Length - 1
               For i As Int32 = 0 To aVirtualMaxRowIndex
                  If TypeOf aMdiChildren(i) Is eForm Then
                     DirectCast(aMdiChildren(i), eForm).PrepareLayout()
                  End If
               Next
            End If
         End If

         ' gAllControls was filled by GatherAllControls (a form without it left above).
         Dim lControls As ArrayList = gAllControls
         Dim lControlsMaxIndex As Int32 = (lControls.Count - 1)

         Dim aCtrl As Control
         If aNeedsDirectionChange AndAlso (pFlags And PrepareLayoutFlags.PrepareAchorAndDock) = PrepareLayoutFlags.PrepareAchorAndDock Then
            Dim aAchorIn As AnchorStyles
            Dim aAchorOut As AnchorStyles
            Dim aDockIn As DockStyle
            Dim aDockOut As DockStyle
            If Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes Then
               aAchorIn = AnchorStyles.Right
               aAchorOut = AnchorStyles.Left
               aDockIn = DockStyle.Right
               aDockOut = DockStyle.Left
            Else
               aAchorIn = AnchorStyles.Left
               aAchorOut = AnchorStyles.Right
               aDockIn = DockStyle.Left
               aDockOut = DockStyle.Right
            End If

            Dim aIsRightAnchored As Boolean
            Dim aIsLeftAnchored As Boolean
            For lIndex As Int32 = 0 To lControlsMaxIndex
               aCtrl = DirectCast(lControls(lIndex), Control)
               ' Only controls anchored to exactly one horizontal side are flipped. Example: Top
               ' Or Right (1 Or 8 = 9) becomes (9 And Not 8) Or 4 = 5, Top Or Left; Not binds
               ' tighter than And, And tighter than Or.
               If aCtrl.Dock = DockStyle.None Then
                  aIsRightAnchored = (aCtrl.Anchor And AnchorStyles.Right) = AnchorStyles.Right
                  aIsLeftAnchored = (aCtrl.Anchor And AnchorStyles.Left) = AnchorStyles.Left
                  If aIsRightAnchored <> aIsLeftAnchored Then
                     If aIsRightAnchored Then
                        aCtrl.Anchor = aCtrl.Anchor And Not AnchorStyles.Right Or AnchorStyles.Left
                     Else
                        aCtrl.Anchor = aCtrl.Anchor And Not AnchorStyles.Left Or AnchorStyles.Right
                     End If
                  End If
               ElseIf aCtrl.Dock = aDockIn Then
                  aCtrl.Dock = aDockOut
               ElseIf aCtrl.Dock = aDockOut Then
                  aCtrl.Dock = aDockIn
               End If
            Next
         End If

         If aNeedsDirectionChange AndAlso (pFlags And PrepareLayoutFlags.PrepareControLocations) = PrepareLayoutFlags.PrepareControLocations Then
            Dim aWidth As Int32 = Me.ClientRectangle.Width
            For lIndex As Int32 = 0 To lControlsMaxIndex
               aCtrl = DirectCast(lControls(lIndex), Control)
               ' Mirrors the x position within the control's own container: with client width 400,
               ' a control at Left 10 and Width 100 moves to 400 - 100 - 10 = 290, the same
               ' distance from the opposite edge.
               If aCtrl.Parent Is Me Then
                  aCtrl.Left = aWidth - aCtrl.Width - aCtrl.Left
               Else
                  aCtrl.Left = aCtrl.Parent.ClientRectangle.Width - aCtrl.Width - aCtrl.Left
               End If
            Next
         End If

         ' Unlike the steps above, this does not wait for a direction change. On a 1920-pixel
         ' screen an 800-wide top-level form at Left 100 moves to 1020.
         If (pFlags And PrepareLayoutFlags.PrepareFormLocation) = PrepareLayoutFlags.PrepareFormLocation Then
            If Me.Parent IsNot Nothing Then

               Me.Left = Me.Parent.ClientSize.Width - Me.Width - Me.Left
            Else
               Me.Left = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width - Me.Left
            End If
         End If

         SetChildrenCaptions()

         If aNeedsDirectionChange AndAlso (Me.Menu IsNot Nothing) Then
            Me.Menu.RightToLeft = Me.RightToLeft
         End If

      Finally
         gVisibleChangedInternally = False
         If Me.IsMdiContainer Then
            Me.Show()
         End If
      End Try

   End Sub

   Private Function IsFormLayoutDiffersFromApplicationLayout() As Boolean
      ' gRightToLeft holds the direction the form asked for, not the one applied. Only Yes under a
      ' non-Arabic language or No under Arabic differ; Inherit never does, and every other case
      ' falls through to False.
      If ((gRightToLeft = Windows.Forms.RightToLeft.No And SLConstants.IsArabic) OrElse (gRightToLeft = Windows.Forms.RightToLeft.Yes And Not SLConstants.IsArabic)) Then
         Return True
      End If
   End Function

   ''' <summary>
   ''' Called once, from the first SetVisibleCore, before the window becomes visible, so the form
   ''' appears already laid out; dialogs skip the layout because ShowDialogCore did it.
   ''' </summary>
   Protected Overridable Sub OnLoading()
      If SLConstants.DesignTime Then Exit Sub
      Try
         gVisibleChangedInternally = True
         GatherAllControls()

         If Not gIsDialog Then
            Dim aFlags As PrepareLayoutFlags
            ' When the directions differ, every step except form location runs; when they agree,
            ' only form location runs.
            If Me.IsFormLayoutDiffersFromApplicationLayout() Then
               aFlags = PrepareLayoutFlags.AllExceptFormLocation
            Else
               aFlags = PrepareLayoutFlags.PrepareFormLocation
            End If

            PrepareLayout(aFlags)
         End If

         If Me.MdiParent IsNot Nothing Then
            ' An MDI child's Parent is the container's client area, repainted once the child is
            ' laid out.
            Me.Parent.Invalidate()
         End If
      Finally
         gVisibleChangedInternally = False
      End Try
   End Sub

   Private Sub GatherAllControls()
      ' The list is built once; later calls keep that first set, so controls added afterwards are
      ' not laid out or captioned by PrepareLayout.
      If gAllControls IsNot Nothing Then Exit Sub

      gAllControls = New ArrayList()
      GetAllChildControls(Me, gAllControls, False, gUnMirrorableTypes)
   End Sub

   Public Overloads Function ShowDialog(ByVal pOwnerForm As Form) As DialogResult
      Return ShowDialogCore(pOwnerForm)
   End Function

   Public Overloads Function ShowDialog() As DialogResult
      Return ShowDialogCore(Nothing)
   End Function

   Private Overloads Function ShowDialogCore(ByVal pOwnerForm As Form) As DialogResult

      ' gIsDialog keeps OnLoading from laying the form out again; dialogs are prepared here,
      ' before the modal loop, and their form location is never mirrored.
      gIsDialog = True
      GatherAllControls()
      If IsFormLayoutDiffersFromApplicationLayout() Then
         PrepareLayout(PrepareLayoutFlags.AllExceptFormLocation)
      End If

      ShowDialogCore = MyBase.ShowDialog(pOwnerForm)

      ' The instance is disposed once the modal loop ends, so it cannot be shown again; that waits
      ' for the next idle moment, as the caller first reads the closed dialog's results.
      RemoveHandler SLConstants.IsArabicChanged, AddressOf OnSLLocalizationIsArabicChanged
      AddHandler Application.Idle, AddressOf DisposeWhenIdle

   End Function

   ''' <summary>
   ''' Removes itself first so it runs once, then disposes unless the form is already disposed or
   ''' disposing.
   ''' </summary>
   Private Sub DisposeWhenIdle(ByVal sender As Object, ByVal e As EventArgs)
      RemoveHandler Application.Idle, AddressOf DisposeWhenIdle
      If Not IsDisposed AndAlso Not Disposing Then Dispose()
   End Sub

   ''' <summary>
   ''' Under Mono a button's DialogResult closes a modal dialog at once, before the button's Click
   ''' handlers run, so a handler that refuses the entry could not keep the dialog open by setting
   ''' DialogResult back to None. The button's result is held until its handlers have run, as in
   ''' .NET: they read it here, a handler's own DialogResult replaces it, and a Close takes it.
   ''' </summary>
   Public Shadows Property DialogResult() As DialogResult
      Get
         If gButtonDialogResult <> Windows.Forms.DialogResult.None Then Return gButtonDialogResult
         Return MyBase.DialogResult
      End Get
      Set(ByVal Value As DialogResult)
         ' Clearing the held value first lets a Click handler that sets None cancel the pending
         ' close; gSettingDialogResult lets the close a non-None value starts on a modal form pass
         ' OnClosing without being held.
         gButtonDialogResult = Windows.Forms.DialogResult.None
         gSettingDialogResult = True
         MyBase.DialogResult = Value
         gSettingDialogResult = False
      End Set
   End Property

   ''' <summary>
   ''' Example: clicking a button whose DialogResult is OK starts a close with base result OK; OK is
   ''' held, the close cancelled, and OnButtonClickEnded hooked. A handler setting None clears it
   ''' and the dialog stays open; otherwise OnButtonClickEnded sets OK again and the close goes
   ''' through.
   ''' </summary>
   Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
      If Me.Modal AndAlso Not gSettingDialogResult AndAlso Not e.Cancel AndAlso MyBase.DialogResult <> Windows.Forms.DialogResult.None Then
         ' A button gave the result: the close waits for the end of its Click handlers.
         For Each lButton As Button In gAllControls.OfType(Of Button)()
            If lButton.DialogResult = MyBase.DialogResult Then
               ' Removing before adding keeps one subscription per button, and AddHandler appends
               ' it after the handlers already attached, so it runs last.
               RemoveHandler lButton.Click, AddressOf OnButtonClickEnded
               AddHandler lButton.Click, AddressOf OnButtonClickEnded
               gButtonDialogResult = MyBase.DialogResult
            End If
         Next
         ' If no gathered button carries the result, the close proceeds as usual.
         If gButtonDialogResult <> Windows.Forms.DialogResult.None Then
            e.Cancel = True
            Exit Sub
         End If
      End If
      ' Any other close while a result is held, such as a handler calling Close, takes that result
      ' and clears it.
      If gButtonDialogResult <> Windows.Forms.DialogResult.None Then
         MyBase.DialogResult = gButtonDialogResult
         gButtonDialogResult = Windows.Forms.DialogResult.None
      End If
      MyBase.OnClosing(e)
   End Sub

   Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
      ' A result still held here is a close that OnClosing put off; any other close cleared it.
      If gButtonDialogResult = Windows.Forms.DialogResult.None Then MyBase.OnFormClosing(e)
   End Sub

   Private Sub OnButtonClickEnded(ByVal sender As Object, ByVal e As EventArgs)
      RemoveHandler CType(sender, Button).Click, AddressOf OnButtonClickEnded
      ' A handler that set DialogResult has already cleared the held value, so only an untouched
      ' result is applied, closing the dialog through the setter.
      If gButtonDialogResult <> Windows.Forms.DialogResult.None Then Me.DialogResult = gButtonDialogResult
   End Sub

   Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
      ' On the first call, show or hide, OnLoading runs before the base, so the layout is done
      ' before the window appears; gPreviouslyLoaded is set first, so OnLoading runs once even if
      ' it throws.
      If Not gVisibleChangedInternally Then
         If value Then
            If Cursor.Current Is Cursors.WaitCursor Then
               Cursor.Current = Cursors.Default
            End If
         End If

         If Not gPreviouslyLoaded Then
            gPreviouslyLoaded = True
            OnLoading()
         End If

         MyBase.SetVisibleCore(value)
      End If
   End Sub

   Private Sub OnSLLocalizationIsArabicChanged()
      ' MDI children are skipped because their container's PrepareLayout lays them out.
      If Me.MdiParent Is Nothing Then
         PrepareLayout()
      End If
   End Sub

   Public Sub New()

      ' The handler stays for the form's lifetime; only ShowDialogCore removes it.
      AddHandler SLConstants.IsArabicChanged, AddressOf OnSLLocalizationIsArabicChanged
   End Sub

   ''' <summary>
   ''' Types handed to GetAllChildControls when the layout's control list is gathered.
   ''' </summary>
   Private Shared ReadOnly gUnMirrorableTypes() As Type = _
      New Type() {GetType(DataBinder), GetType(eTextBox), GetType(IUnmirrorable)}

   Public Overrides Property RightToLeft() As System.Windows.Forms.RightToLeft
      Get
         Return MyBase.RightToLeft
      End Get
      Set(ByVal value As System.Windows.Forms.RightToLeft)
         ' At run time the request is always stored in gRightToLeft but applied only when it
         ' agrees with the language or is Inherit. Example: Yes under a non-Arabic language is
         ' stored, not applied; IsFormLayoutDiffersFromApplicationLayout then reports True and
         ' PrepareLayout sets No and mirrors the controls.
         If SLConstants.DesignTime Then
            MyBase.RightToLeft = value
         Else
            gRightToLeft = value
            If Not ((value = Windows.Forms.RightToLeft.Yes And Not SLConstants.IsArabic) Or (value = Windows.Forms.RightToLeft.No And SLConstants.IsArabic)) Then
               MyBase.RightToLeft = value
            End If
         End If
      End Set
   End Property

   ''' <summary>
   ''' Reapplies each gathered ICaptionSupport control's text from its caption, as the form's own
   ''' Caption setter does; it runs on every PrepareLayout call, direction change or not.
   ''' </summary>
   Private Sub SetChildrenCaptions()
      Dim aCtrl As Control
      Dim lControls As ArrayList = gAllControls
      Dim lControlsMaxIndex As Int32 = (lControls.Count - 1)

      For lIndex As Int32 = 0 To lControlsMaxIndex
         aCtrl = DirectCast(lControls(lIndex), Control)
         If TypeOf aCtrl Is ICaptionSupport Then
            aCtrl.Text = DirectCast(aCtrl, ICaptionSupport).Caption.ToString
         End If
      Next
   End Sub

   ''' <summary>
   ''' Kept out of the property grid and designer-generated code, so the window text comes from
   ''' Caption rather than a serialized Text.
   ''' </summary>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
   Browsable(False)> _
   Public Overrides Property Text() As String
      Get
         Return MyBase.Text
      End Get
      Set(ByVal Value As String)
         MyBase.Text = Value
      End Set
   End Property

   Protected Overrides Sub OnRightToLeftChanged(ByVal e As System.EventArgs)
      MyBase.OnRightToLeftChanged(e)
      Me.Text = gCaption.ToString
   End Sub

End Class
