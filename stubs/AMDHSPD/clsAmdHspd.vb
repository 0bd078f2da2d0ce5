' Stand-in for the maker's separate library AMDHSPD.dll, which cannot be had. Each function takes a
' time-series matrix file of RapFileControl (row 1 the cells' latitudes, row 2 their longitudes,
' then one "date,time,v1,v2,..." line a slice) and appends each cell's column to its own file
' lat_lon.CSV in aOutPath as "date,time,value" lines. Returns 0 on success, -1 on failure.
Imports System.IO
Imports System.Text

Public Class clsAmdHspd

    Public Shared Function MAKE_CSVTIMES_FILEs(ByVal aFileName As String, ByVal aOutPath As String, ByVal aKey As String) As Integer
        Return Split_Cell_Files(aFileName, aOutPath)
    End Function

    Public Shared Function MAKE_CSVTIMES_FILEs_IDO(ByVal aFileName As String, ByVal aOutPath As String, ByVal aKey As String) As Integer
        Return Split_Cell_Files(aFileName, aOutPath)
    End Function

    Public Shared Function MAKE_CSVTIMES_FILEs_KEIDO(ByVal aFileName As String, ByVal aOutPath As String, ByVal aKey As String) As Integer
        Return Split_Cell_Files(aFileName, aOutPath)
    End Function

    Private Shared Function Split_Cell_Files(ByVal aFileName As String, ByVal aOutPath As String) As Integer
        Try
            Dim vLines() As String = File.ReadAllLines(aFileName, Encoding.Default)
            Dim vIdo() As String = vLines(0).Split(","c)
            Dim vKeido() As String = vLines(1).Split(","c)
            For c As Integer = 2 To vIdo.Length - 1
                Using vStream As New StreamWriter(aOutPath.Trim & "\" & vIdo(c).Trim & "_" & vKeido(c).Trim & ".CSV", True, Encoding.Default)
                    For r As Integer = 2 To vLines.Length - 1
                        Dim vData() As String = vLines(r).Split(","c)
                        If vData.Length > c Then vStream.WriteLine(vData(0) & "," & vData(1) & "," & vData(c))
                    Next
                End Using
            Next
        Catch ex As Exception
            Return -1
        End Try
        Return 0
    End Function

End Class
