''' <summary>
''' The SQL Server set-up window's named texts (SQLInstallation.xaml and code), read from the
''' string table by name.
''' </summary>
Public NotInheritable Class spr
    ''' <summary>
    ''' Named set-up window texts are looked up in StringTable each time a property is read, using a
    ''' key equal to the property's own name. Nothing is cached, so each read reflects the table's
    ''' current contents. Renaming a property therefore also changes its lookup key, unless the
    ''' string literal is kept.
    ''' </summary>
    Public Shared ReadOnly Property Install_SQL_Server_2019_for_First_time As String
        Get
            Return StringTable.Lookup("Install_SQL_Server_2019_for_First_time")
        End Get
    End Property
    Public Shared ReadOnly Property OptionsWindowLang_0 As String
        Get
            Return StringTable.Lookup("OptionsWindowLang_0")
        End Get
    End Property
    Public Shared ReadOnly Property OptionsWindowLang_1 As String
        Get
            Return StringTable.Lookup("OptionsWindowLang_1")
        End Get
    End Property
    Public Shared ReadOnly Property OptionsWindowLang_2 As String
        Get
            Return StringTable.Lookup("OptionsWindowLang_2")
        End Get
    End Property
    Public Shared ReadOnly Property OptionsWindowLang_3 As String
        Get
            Return StringTable.Lookup("OptionsWindowLang_3")
        End Get
    End Property
    Public Shared ReadOnly Property RefreshAccount As String
        Get
            Return StringTable.Lookup("RefreshAccount")
        End Get
    End Property
End Class
