Imports Nini.Config
Imports Microsoft.Win32
Imports System.IO
Imports System.Reflection
''' <summary>
''' Shared state: the database connection object, the INI path and assembly resolution from embedded
''' resources.
''' </summary>
Friend Module Globals
    Private _SqlServer As SQLServer
    ''' <summary>
    ''' Add reference assemblies in res dir, can't reference as our dll is not loaded yet and does not find ref. assembly!! 
    ''' so we need to read the internal resource stream and load the dll into the current domain
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="args"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadDLLFromStream(sender As Object, args As ResolveEventArgs) As Assembly
        ' Get the file name part (e.g. Abc.dll)
        Dim libraryName As AssemblyName = New AssemblyName(args.Name)
        ' The resource name is the namespace prefix plus the simple assembly name. For example
        ' "Nini" becomes "auditDB_MsSql.Nini.dll", and version and culture are ignored.
        Dim dllName As String = "auditDB_MsSql." & libraryName.Name & ".dll"

        ' Delay-load the assembly
        Using stream As Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(dllName)
            If stream IsNot Nothing Then
                ' Convert the stream to a byte array
                Dim assemblyData(CInt(stream.Length - 1)) As Byte
                stream.Read(assemblyData, 0, assemblyData.Length)

                ' Get the assembly and init.
                Return System.Reflection.Assembly.Load(assemblyData)
            End If
        End Using
        ' Returning Nothing leaves the request unresolved, so the runtime reports its usual load
        ' failure.
        Return Nothing
    End Function

    ''' <summary>
    ''' Created on first access, then the same instance is returned each time.
    ''' </summary>
    Public ReadOnly Property gSqlserver As SQLServer
        Get
            If _SqlServer Is Nothing Then
                _SqlServer = New SQLServer
            End If
            Return _SqlServer
        End Get
    End Property
    Public ReadOnly Property gIniFile As String
        Get
            ' The INI file sits in the startup folder and is named after the executing assembly,
            ' so X.exe becomes X.ini.
            Return Path.Combine(Application.StartupPath, Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly().Location)) & ".ini"
        End Get
    End Property


    Public Sub SaveINI()
        ' An empty file is created first, and the handle is disposed at once so the file is not
        ' held open when IniConfigSource reads it.
        If File.Exists(gIniFile) = False Then
            ' Create a file to write to. 
            File.Create(gIniFile).Dispose()
        End If

        With New IniConfigSource(gIniFile)
            ' The Login section is added only when it is absent, so repeated saves do not create
            ' it twice.
            If .Configs.Contains(.Configs("Login")) = False Then
                .Configs.Add("Login")
            End If
            .Configs("Login").Set("Datasource", gSqlserver.DataSource)
            .Configs("Login").Set("InitialCatalog", gSqlserver.Catalog)
            .Configs("Login").Set("UserID", gSqlserver.UserID)
            ' The flag is stored as the text "1" or "0".
            If gSqlserver.IntegratedSecurity Then
                .Configs("Login").Set("IntegratedSecurity", "1")
            Else
                .Configs("Login").Set("IntegratedSecurity", "0")
            End If

            .Save()
        End With

    End Sub

End Module
