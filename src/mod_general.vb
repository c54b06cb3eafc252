''' <summary>
''' Declares two settings structures, one for the database target and one for CSV handling, and
''' exposes one shared program-wide instance of each as public module fields.
''' </summary>
Module mod_general
    Public Structure App_operation
        Dim CSV_backup_code As Integer
        Dim CSV_path As String
        Dim CSV_backup_path As String
        Dim CSV_Col As String
    End Structure
    Public Structure DB_Setting
        Dim SQL_db_path As String
        Dim SQL_tablename As String
        Dim SQL_table_columns As String
        Dim dbCreate As Boolean
        Dim tblCreate As Boolean
        Dim SQL_Filesize_limit As Long
    End Structure

#Disable Warning
    Public mSQL_setting As DB_Setting
    Public mOPE_setting As App_operation
#Enable Warning

End Module
