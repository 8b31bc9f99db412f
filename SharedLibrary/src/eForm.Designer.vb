Partial Class eForm

   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
         RemoveHandler SLConstants.IsArabicChanged, AddressOf OnSLLocalizationIsArabicChanged
      End If
      MyBase.Dispose(disposing)
   End Sub

   Private Sub InitializeComponent()
      '
      'eForm
      '
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
      Me.ClientSize = New System.Drawing.Size(292, 273)
      Me.Name = "eForm"

   End Sub

End Class
