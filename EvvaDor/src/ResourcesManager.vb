' Form class that holds a ResourceManager over its own type's resources, a message-box resource
' manager and a cache of report datasets.
Option Explicit On 
Option Strict On

Imports System.Resources
Imports SharedLibrary.SharedLibraryShared

Partial Public Class ResourcesManager
    Inherits System.Windows.Forms.Form

    Private gReportDataSets As ReportDataSets
    Private gMessageBoxResManager As ResourceManager
    Private gResources As New System.Resources.ResourceManager(GetType(ResourcesManager))

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
