Namespace BFOnline.Interface
    ''' <summary>
    ''' The .NET Remoting contract of the BFOnline server (tcp://host:port/SyvezaProxyObject), used
    ''' when no API URL is set. Parameters travel as a list of GlobalDTO.
    ''' </summary>
    Public Interface IBFOnlineProxyObject
        Function ExecuteSql(Serialnumber As String, storedProcedureName As String, parameter As ArrayList, Username As String, Password As String) As DataSet
        Function ExecuteServerSql(storedProcedureName As String, parameter As ArrayList) As DataSet
        Function UserLogin(Serialnumber As String, username As String, password As String) As Boolean
        Function UserLogin2(Serialnumber As String, username As String, password As String) As String
        Function UserLogin3(Serialnumber As String, username As String, password As String) As String
        Function Ping() As Boolean
        Function ClientVersion() As Integer
        Function ChangePassword(Serialnumber As String, Username As String, OldPassword() As Byte, NewPassword() As Byte) As Boolean
        Function ChangeUserPassword(Serialnumber As String, ChangeByUserLogin As String, ChangeByUserPassword As String, UserLogin As String, NewPassword() As Byte) As Boolean
    End Interface

    ''' <summary>
    ''' One stored-procedure parameter, as sent over Remoting and as the JSON elements of the
    ''' Parameters list in the Document/ExecuteDB request.
    ''' </summary>
    <Serializable>
    Public Class GlobalDTO
        Public parameterName As String
        Public sqlDbType As SqlDbType
        Public Value As Object
    End Class
End Namespace
