''' <summary>
''' Value type bundling counts, revenue and deposit amounts, master identifiers, status and a
''' timestamp; assignment copies all fields.
''' </summary>
Public Structure GroupSummaryInfo
    Public Rms As Integer
    Public Gsts As Integer

    Public RoomRev As Double
    Public FixChargeRev As Double
    Public TotalRev As Double

    Public MasterID As Integer
    Public MasterStatus As Int16
    Public MasterRmsNo As String
    Public Deposit As Double
    Public LastUpdated As DateTime


End Structure
