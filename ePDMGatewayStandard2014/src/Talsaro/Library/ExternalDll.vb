Imports System.IO
Imports System.Reflection

Namespace Talsaro.Library

    ''' <summary>
    ''' Lets the add-in's process find the libraries that sit beside the add-in: once
    ''' SetAssemblyResolve has run, an assembly the runtime cannot find is loaded from the folders
    ''' given to AddFolder, and a request for the add-in's own assembly (for instance when a saved
    ''' configuration is read back) gets the copy already loaded. Dispose removes the handler.
    ''' </summary>
    Public Class ExternalDll
        Implements IDisposable

        Private ReadOnly _sAssemblyFullName As String
        Private ReadOnly _lstFolders As New List(Of String)
        Private _bResolving As Boolean

        Public Sub New(ByVal v_sAssemblyFullName As String)
            _sAssemblyFullName = v_sAssemblyFullName
        End Sub

        Public Sub AddFolder(ByVal v_sFolder As String)
            If Not String.IsNullOrEmpty(v_sFolder) AndAlso Not _lstFolders.Contains(v_sFolder) Then _lstFolders.Add(v_sFolder)
        End Sub

        ''' <summary>
        ''' The first folder added: where the add-in's own files are.
        ''' </summary>
        Public ReadOnly Property GetPathDll() As String
            Get
                If _lstFolders.Count = 0 Then Return ""
                Return _lstFolders(0)
            End Get
        End Property

        Public Sub SetAssemblyResolve()
            If _bResolving Then Return
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf OnAssemblyResolve
            _bResolving = True
        End Sub

        Private Function OnAssemblyResolve(ByVal sender As Object, ByVal args As ResolveEventArgs) As Assembly
            Dim oName As New AssemblyName(args.Name)
            ' Already loaded: the exact name, or the add-in itself asked for by its short name.
            For Each oLoaded As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If oLoaded.FullName = args.Name OrElse (oLoaded.FullName = _sAssemblyFullName AndAlso oLoaded.GetName().Name = oName.Name) Then Return oLoaded
            Next
            For Each sFolder As String In _lstFolders
                For Each sExtension As String In New String() {".dll", ".exe"}
                    Dim sPath As String = Path.Combine(sFolder, oName.Name & sExtension)
                    If File.Exists(sPath) Then Return Assembly.LoadFrom(sPath)
                Next
            Next
            Return Nothing
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If _bResolving Then RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf OnAssemblyResolve
            _bResolving = False
        End Sub

    End Class

End Namespace
