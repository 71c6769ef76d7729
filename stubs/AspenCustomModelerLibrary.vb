' Plain stand-in for the modeling host's simulation (AspenCustomModelerLibrary). The host program
' is not rebuilt: this keeps what the wizard's calls need in a folder and prints one line for each
' call that changes the simulation or asks the host to show something.
' Layout: a type is <folder>\<sub-folder>\<type name>.txt; a structure container is
' <folder>\Flowsheet\<container>\ and each structure in it <name>.struct holding its type name.
Imports System.IO

Namespace AspenCustomModelerLibrary

    Public Class AspenModelerSimulation
        Private ReadOnly Root As String

        Public Sub New(ByVal SimulationFolder As String)
            Root = Path.GetFullPath(SimulationFolder)
            Directory.CreateDirectory(Root)
            Flowsheet = New Flowsheet(Path.Combine(Root, "Flowsheet"))
        End Sub

        Public ReadOnly Property Flowsheet As Flowsheet
        Public ReadOnly Property Application As New HostApplication

        Public Sub CreateFolder(ByVal FolderName As String)
            Directory.CreateDirectory(Path.Combine(Root, FolderName))
            Console.WriteLine("CreateFolder " & FolderName)
        End Sub

        ''' <summary>Error 16389 when a type of that name exists already.</summary>
        Public Sub CreateType(ByVal Name As String, ByVal Text As String, ByVal FolderName As String)
            If FindType(Name) IsNot Nothing Then
                Err.Raise(16389, "CreateType", "Type " & Name & " already exists.")
            End If
            Directory.CreateDirectory(Path.Combine(Root, FolderName))
            File.WriteAllText(Path.Combine(Root, FolderName, Name & ".txt"), Text)
            Console.WriteLine("CreateType " & FolderName & "." & Name)
        End Sub

        ''' <summary>Error 127 when there is no such type.</summary>
        Public Function GetModelText(ByVal Name As String) As String
            Dim TypeFile As String = FindType(Name)
            If TypeFile Is Nothing Then
                Err.Raise(127, "GetModelText", "Type " & Name & " not found.")
            End If
            Return File.ReadAllText(TypeFile)
        End Function

        ''' <summary>Error 16389 when the type is missing.</summary>
        Public Sub compileType(ByVal Name As String)
            If FindType(Name) Is Nothing Then
                Err.Raise(16389, "compileType", "Type " & Name & " not found.")
            End If
            Console.WriteLine("compileType " & Name)
        End Sub

        Public Sub ShowContextHelp(ByVal HelpFile As String, ByVal HelpID As Integer)
            Console.WriteLine("ShowContextHelp " & HelpFile & " " & HelpID)
        End Sub

        Public Sub ShowHelpIndex(ByVal HelpFile As String)
            Console.WriteLine("ShowHelpIndex " & HelpFile)
        End Sub

        ' Type names are compared without case, in any sub-folder.
        Private Function FindType(ByVal Name As String) As String
            For Each TypeFile As String In Directory.GetFiles(Root, "*.txt", SearchOption.AllDirectories)
                If StrComp(Path.GetFileNameWithoutExtension(TypeFile), Name, CompareMethod.Text) = 0 Then Return TypeFile
            Next
            Return Nothing
        End Function
    End Class

    Public Class HostApplication
        Public ReadOnly Property ActiveDocument As New HostDocument
    End Class

    Public Class HostDocument
        Public Sub LaunchFormView(ByVal ViewPath As String)
            Console.WriteLine("LaunchFormView " & ViewPath)
        End Sub
    End Class

    Public Class Flowsheet
        Private ReadOnly Folder As String

        Public Sub New(ByVal FlowsheetFolder As String)
            Folder = FlowsheetFolder
        End Sub

        Public ReadOnly Property StructureContainers As List(Of StructureContainer)
            Get
                Dim Containers As New List(Of StructureContainer)
                If Directory.Exists(Folder) Then
                    For Each ContainerFolder As String In Directory.GetDirectories(Folder)
                        Containers.Add(New StructureContainer(ContainerFolder))
                    Next
                End If
                Return Containers
            End Get
        End Property

        ''' <summary>The host shows each container as a member of its own name; the wizard reads this one.</summary>
        Public ReadOnly Property Reactions As StructureContainer
            Get
                Return StructureContainers.Find(Function(c) StrComp(c.Name, "Reactions", CompareMethod.Text) = 0)
            End Get
        End Property

        Public Function AddStructureContainer(ByVal Name As String) As StructureContainer
            Directory.CreateDirectory(Path.Combine(Folder, Name))
            Console.WriteLine("AddStructureContainer " & Name)
            Return New StructureContainer(Path.Combine(Folder, Name))
        End Function
    End Class

    Public Class StructureContainer
        Private ReadOnly Folder As String

        Public Sub New(ByVal ContainerFolder As String)
            Folder = ContainerFolder
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Path.GetFileName(Folder)
            End Get
        End Property

        Public ReadOnly Property Structures As List(Of FlowsheetStructure)
            Get
                Dim Items As New List(Of FlowsheetStructure)
                For Each StructFile As String In Directory.GetFiles(Folder, "*.struct")
                    Items.Add(New FlowsheetStructure(Path.GetFileNameWithoutExtension(StructFile)))
                Next
                Return Items
            End Get
        End Property

        Public Function AddStructure(ByVal TypeName As String, ByVal Name As String) As FlowsheetStructure
            File.WriteAllText(Path.Combine(Folder, Name & ".struct"), TypeName)
            Console.WriteLine("AddStructure " & Me.Name & "." & Name & " as " & TypeName)
            Return New FlowsheetStructure(Name)
        End Function
    End Class

    Public Class FlowsheetStructure
        Public Sub New(ByVal StructureName As String)
            Name = StructureName
        End Sub

        Public ReadOnly Property Name As String
    End Class

End Namespace
