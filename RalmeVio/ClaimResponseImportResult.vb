''' <summary>
''' Plain tally of files imported, duplicates skipped, claims parsed, rejected and unmatched, plus
''' an error text that starts empty.
''' </summary>
Public Class ClaimResponseImportResult
    Public FilesImported As Integer
    Public DuplicateFilesSkipped As Integer
    Public ClaimsParsed As Integer
    Public RejectedClaims As Integer
    Public UnmatchedClaims As Integer
    Public ErrorMessage As String = ""
End Class
