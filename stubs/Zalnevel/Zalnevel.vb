' Stand-in for the maker's (Zalnevel) libraries: Zalnevel.Database, Zalnevel.Extras and LockScreenHelper.
Namespace Zalnevel

    ''' <summary>The database the program was started against.</summary>
    Public NotInheritable Class Database
        Private Sub New()
        End Sub
        ''' <summary>Database name (Initial Catalog / Database) of the connection string passed as the
        ''' first command-line argument; "" when there is none.</summary>
        Public Shared ReadOnly Property Name As String
            Get
                Dim args As String() = Environment.GetCommandLineArgs()
                If args.Length < 2 Then Return ""
                Try
                    Dim b As New System.Data.Common.DbConnectionStringBuilder() With {.ConnectionString = args(1)}
                    For Each key In {"Initial Catalog", "Database"}
                        If b.ContainsKey(key) Then Return CStr(b(key))
                    Next
                Catch ex As ArgumentException
                End Try
                Return ""
            End Get
        End Property
    End Class

End Namespace

Namespace Zalnevel.Extras
    ''' <summary>Marks a property that has no database column.</summary>
    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field, AllowMultiple:=False, Inherited:=True)>
    Public NotInheritable Class NotMappedAttribute
        Inherits Attribute
    End Class
End Namespace
