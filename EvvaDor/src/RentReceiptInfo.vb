''' <summary>
''' Information to print in rent receipt
''' </summary>
Public Structure RentReceiptInfo

    ''' <summary>
    ''' All fields are plain text, so dates and amounts must be formatted before they are stored
    ''' here.
    ''' </summary>
    Public ReceiptDate As String
    Public FromDate As String
    Public ToDate As String
    Public ReceiptValue As String
    Public ReceiptText As String
    Public Floor As String
    Public BuildingName As String
    Public ParentBuildingName As String
    Public AgentName As String
    Public ReceiptNo As String

End Structure
