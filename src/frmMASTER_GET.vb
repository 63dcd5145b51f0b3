Imports System.Data.OracleClient

Namespace frmMASTER_GET
    ''' <summary>The shared master look-up form; this program only hands it the connection.</summary>
    Public Class frmMASTER_GET
        Inherits Form
        Public mcnnMate As OracleConnection
    End Class
End Namespace
