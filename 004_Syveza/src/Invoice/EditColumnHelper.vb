Imports System.Data.SqlClient

Namespace Invoice.Helper
    ''' <summary>
    ''' Stores the user's grid column settings on the stored-procedure path: one call of
    ''' p_UserColumnSettings_Save (the counterpart of p_UserColumnSettings_Load) per column.
    ''' </summary>
    Public Class EditColumnHelper
        ''' <summary>
        ''' The caller's execute runs each procedure call, and whatever it returns is ignored;
        ''' userId is the same for every column.
        ''' </summary>
        Public Sub SaveColumnProperty(ByVal properties As List(Of Entities.EditColumnProperty), ByVal execute As Func(Of String, SqlParameter(), DataSet), ByVal userId As Guid)
            ' An empty list sends nothing. Columns go in list order, and if execute throws, the
            ' loop stops with earlier columns saved and later ones not.
            For Each prop As Entities.EditColumnProperty In properties
                ' ObjectID, userId and ColumnName name the column; DisplayIndex, Visible and Width
                ' are its stored settings.
                execute("p_UserColumnSettings_Save", {
                    New SqlParameter("@ObjectId", SqlDbType.UniqueIdentifier) With {.Value = prop.ObjectID},
                    New SqlParameter("@UserId", SqlDbType.UniqueIdentifier) With {.Value = userId},
                    New SqlParameter("@ColumnName", SqlDbType.NVarChar) With {.Value = prop.ColumnName},
                    New SqlParameter("@DisplayIndex", SqlDbType.Int) With {.Value = prop.DisplayIndex},
                    New SqlParameter("@Visible", SqlDbType.Bit) With {.Value = prop.Visible},
                    New SqlParameter("@Width", SqlDbType.Int) With {.Value = prop.Width}})
            Next
        End Sub
    End Class
End Namespace
