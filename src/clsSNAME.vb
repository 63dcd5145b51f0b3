Imports System.Data.OracleClient

Namespace clsSNAME
    ''' <summary>Looks up one row of the その他名 master SNAME.</summary>
    Public Class clsSNAME

        Public Structure udtSNAME
            Public mintKAISYA As Integer
            Public mintMAIN As Integer
            Public mlngSUB As Long
            Public mdecVALUE1 As Decimal
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.clsCommDB
        Public mudtSNAME(0) As udtSNAME

        ''' <summary>Reads VALUE1 of the row of mudtSNAME(0)'s company, main and sub numbers; False when there is none.</summary>
        Public Function fncその他名_get() As Boolean
            Dim cmd As New OracleCommand
            cmd.CommandText = "SELECT VALUE1 FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB"
            cmd.Connection = mcnnMate
            cmd.Parameters.AddWithValue("KAISYA", mudtSNAME(0).mintKAISYA)
            cmd.Parameters.AddWithValue("MAIN", mudtSNAME(0).mintMAIN)
            cmd.Parameters.AddWithValue("SUB", mudtSNAME(0).mlngSUB)
            Using dr = cmd.ExecuteReader()
                If Not dr.Read() Then Return False
                mudtSNAME(0).mdecVALUE1 = If(dr.IsDBNull(0), 0D, dr.GetDecimal(0))
            End Using
            Return True
        End Function

    End Class
End Namespace
