' Builds a SqlParameter from a name, a DbType and a value. For DateTime parameters, a date in year
' 1, which is Date's default, becomes DBNull so an unset date is stored as NULL. Every other value
' passes through unchanged.
Namespace Entities
Public Class QueryParameter
    Private _p As System.Data.SqlClient.SqlParameter
    Public Sub New(ByVal pParametername As String, ByVal pType As System.Data.DbType, ByVal Value As Object)
        _p = New System.Data.SqlClient.SqlParameter
        _p.DbType = pType

        If pType = DbType.DateTime Then
            If IsDate(Value) = True Then
                If CDate(Value).Year = 1 Then
                    _p.Value = DBNull.Value
                Else
                    _p.Value = Value
                End If
            Else
                _p.Value = Value
            End If
        Else
            _p.Value = Value
        End If
        _p.ParameterName = pParametername
    End Sub
    Public ReadOnly Property Parameter() As System.Data.SqlClient.SqlParameter
        Get
            Return _p
        End Get
    End Property
End Class
End Namespace
