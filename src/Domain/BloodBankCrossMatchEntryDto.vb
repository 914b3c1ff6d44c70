Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' One cross-match entry as the entry form saves it.
    ''' </summary>
    Public Class BloodBankCrossMatchEntryDto
        Public Property CrossMatchCode As String
        Public Property RequestCode As String
        Public Property ComponentCode As String
        Public Property ComponentType As String
        Public Property PintNo As Integer
        Public Property BagNo As String
        Public Property SalineMajor As String
        Public Property SalineMinor As String
        Public Property BovineMajor As String
        Public Property BovineMinor As String
        Public Property CombsMajor As String
        Public Property CombsMinor As String
        ''' <summary>
        ''' The save tests find Positive stored as Y and Negetive as N.
        ''' </summary>
        Public Property IgGAntibodies As String
        Public Property ProcessedDate As DateTime
        Public Property ProcessedBy As String
        ''' <summary>
        ''' Written to created_by on insert and to updated_by on update.
        ''' </summary>
        Public Property User As String
        ''' <summary>
        ''' Pathologist and Doctor hold doctor codes, which GetCrossMatchEntry joins to doctors to
        ''' fetch the names.
        ''' </summary>
        Public Property Pathologist As String
        Public Property Doctor As String
        Public Property CrossMatchRemarks As String
    End Class
End Namespace
