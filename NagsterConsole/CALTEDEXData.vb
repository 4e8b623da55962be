Imports System.Data.Odbc

''' <summary>
''' Runs a notification's SQL, as given, over one ODBC connection string. The connection opens in
''' ExecuteSimpleReader, so a failure reaches the caller's Try, and Destroy is safe either way.
''' </summary>
Public Class CALTEDEXData
    Dim apptype As String
    Dim m_ConnectionString As String
    Private Log As ApplicationLog
    Private m_Connection As OdbcConnection
    Private m_Reader As OdbcDataReader

    Public Sub New(ByVal pAppType As String, ByVal pConnectionString As String, ByVal pLog As ApplicationLog)
        apptype = pAppType
        m_ConnectionString = pConnectionString
        Log = pLog
    End Sub

    Public Function ExecuteSimpleReader(ByVal pSQL As String) As OdbcDataReader
        m_Connection = New OdbcConnection(m_ConnectionString)
        m_Connection.Open()
        m_Reader = New OdbcCommand(pSQL, m_Connection).ExecuteReader()
        Return m_Reader
    End Function

    Public Sub Destroy()
        If m_Reader IsNot Nothing Then m_Reader.Close()
        If m_Connection IsNot Nothing Then Log.DisposeConnection(m_Connection)
    End Sub
End Class
