Namespace Entities
    ''' <summary>
    ''' Holds a parameter's name and SQL type name exactly as given; DataType and ColumnName work
    ''' them out again on every read rather than caching a result.
    ''' </summary>
    Public Class ProcParameter
        Dim _ParameterName As String = String.Empty
        Dim _ParameterType As String = String.Empty

        ''' <summary>
        ''' Stores both arguments with no validation, so an unsupported type name is only reported
        ''' later, when DataType is read; the catch rethrows with both arguments in the message and
        ''' keeps the original as the inner exception.
        ''' </summary>
        Public Sub New(ByVal ParmName As String, ByVal ParmType As String)
            Try
                _ParameterName = ParmName
                _ParameterType = ParmType
            Catch ex As Exception
                Throw New Exception("Syveza.Invoices.Entities.ProcParameter(Name=" & ParmName & ", ParmType=" & ParmType & "):" + ex.Message, ex)
            End Try
        End Sub

        ''' <summary>
        ''' Maps the SQL type name to a DbType, case-sensitively; both "datetime" and "date" become
        ''' DateTime. Any other name, including an upper-case one, throws.
        ''' </summary>
        Public ReadOnly Property DataType() As DbType
            Get
                Select Case _ParameterType
                    Case "uniqueidentifier" : Return DbType.Guid
                    Case "nvarchar", "varchar", "ntext" : Return DbType.String
                    Case "decimal" : Return DbType.Decimal
                    Case "datetime", "date" : Return DbType.DateTime
                    Case "int" : Return DbType.Int32
                    Case "bit" : Return DbType.Boolean
                    Case Else
                        ' A type name of Nothing matches no case either and also ends up throwing
                        ' here.
                        Throw New Exception("Datatype '" + _ParameterType + "' not supported.")
                End Select
            End Get
        End Property

        Public ReadOnly Property ColumnName() As String
            Get
                Try
                    ' Removes every '@' wherever it appears in the name, then trims surrounding
                    ' whitespace, so "@InvoiceId " gives "InvoiceId". A name of Nothing makes
                    ' Replace throw, and the catch rethrows it with a prefixed message.
                    Return _ParameterName.Replace("@", "").Trim
                Catch ex As Exception
                    Throw New Exception("Syveza.Invoices.Entities.ProcParameter.ColumnName(GET):" + ex.Message)
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Returns the name as stored, with any '@' still included, unlike ColumnName.
        ''' </summary>
        Public ReadOnly Property ParameterName() As String
            Get
                Return _ParameterName
            End Get
        End Property
    End Class
End Namespace
