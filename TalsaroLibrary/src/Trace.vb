' Locates a log4net XML configuration file and applies it. Initialize turns the requested name
' into a search name, and FindTraceConfig probes candidate paths built from the folders of
' assemblies on the current call stack and from the application configuration file, returning the
' first that exists. Only when a file is found is log4net configured; otherwise its setup stays as
' it was.
Imports System.IO
Imports System.Reflection

''' -----------------------------------------------------------------------------
''' <summary>
''' Configure Trace LogManager/Log4net 
''' </summary>
''' <remarks>
''' <code>
''' </code>
''' </remarks>
''' -----------------------------------------------------------------------------
Public Class Trace
    ''' <summary>
    ''' Used both to build default names, e.g. C:\App\Lib.dll.config from an assembly path, and to
    ''' recognise a given extension in any letter case.
    ''' </summary>
    Private Const cssTraceConfigExtension As String = "config"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Return the configuration filename
    ''' </summary>
    '''
    ''' <param name="v_ssFileName"></param>
    ''' -----------------------------------------------------------------------------
    Public Shared Function FindTraceConfig(ByVal v_ssFileName As String) As String
        FindTraceConfig = Nothing
        Dim lstTrace As System.Diagnostics.StackTrace

        ' Same search as the translation-file lookup but without logging; every error is swallowed
        ' and the result is Nothing.
        Try
            Dim lArray As New ArrayList
            lstTrace = New System.Diagnostics.StackTrace
            Dim lstFrame As System.Diagnostics.StackFrame

            Dim lssTypeNamespace As String
            Dim lssFileName As String

            ' Innermost frame first, so this library's assembly is probed before those of its
            ' callers; frames in the exact namespace System are skipped.
            For lIndex As Integer = 0 To (lstTrace.FrameCount - 1)
                Try
                    lstFrame = lstTrace.GetFrame(lIndex)
                    lssTypeNamespace = lstFrame.GetMethod.DeclaringType.Namespace
                    If Not lssTypeNamespace Is Nothing Then lssTypeNamespace = lssTypeNamespace.ToUpper
                    ' Avoid Confusion, Special Treatment for Classes Defined in the System Namespace
                    If String.Compare(lssTypeNamespace, "SYSTEM") = 0 Then Continue For
                    lssFileName = New Uri(lstFrame.GetMethod.DeclaringType.Assembly.CodeBase).LocalPath
                    If v_ssFileName Is Nothing Then
                        lssFileName += "." & cssTraceConfigExtension
                    Else
                        lssFileName = Path.GetDirectoryName(lssFileName) & Path.DirectorySeparatorChar & v_ssFileName
                    End If
                    If Not lssFileName Is Nothing AndAlso
                       lssFileName.Length > 0 AndAlso
                       Not lArray.Contains(lssFileName) Then
                        lArray.Add(lssFileName)
                    End If
                Catch ex As Exception
                Finally
                    lstFrame = Nothing
                End Try
            Next

            ' Config File From IIS
            lssFileName = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile

            ' With no requested name this rebuilds the configuration file's own path:
            ' C:\Site\web.config loses its extension and gets .config back, giving
            ' C:\Site\web.config again.
            If Path.HasExtension(lssFileName) Then
                lssTypeNamespace = Path.GetExtension(lssFileName)
                lssFileName = lssFileName.Substring(0, lssFileName.Length - lssTypeNamespace.Length)
                If v_ssFileName Is Nothing Then
                    lssFileName += "." & cssTraceConfigExtension
                Else
                    lssFileName = Path.GetDirectoryName(lssFileName) & Path.DirectorySeparatorChar & v_ssFileName
                End If
            Else
                If v_ssFileName Is Nothing Then
                    lssFileName += "." & cssTraceConfigExtension
                Else
                    lssFileName = Path.GetDirectoryName(lssFileName) & Path.DirectorySeparatorChar & v_ssFileName
                End If
            End If

            If Not lssFileName Is Nothing AndAlso
               lssFileName.Length > 0 AndAlso
               Not lArray.Contains(lssFileName) Then
                lArray.Add(lssFileName)
            End If

            For lIndex As Integer = 0 To (lArray.Count - 1)
                lssFileName = lArray(lIndex)
                ' The first existing candidate in insertion order is returned.
                If File.Exists(lssFileName) Then
                    FindTraceConfig = lssFileName
                    Exit Function
                End If
            Next

        Catch ex As Exception
        Finally
            lstTrace = Nothing
        End Try
        ' Reached when no candidate exists or the search threw.
        FindTraceConfig = Nothing

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Initialize LogManager
    ''' </summary>
    '''
    ''' <param name="v_ssFileName"></param>
    ''' -----------------------------------------------------------------------------
    Public Shared Sub Initialize(Optional ByVal v_ssFileName As String = Nothing)
        Dim lssFileName As String

        ' Priority v_ssFileName/<App>.config/<App>.config
        If v_ssFileName Is Nothing OrElse v_ssFileName.Length <= 0 Then
            ' An empty name probes the default candidates; an existing path is used as given;
            ' otherwise .config is added unless the extension already is config in any letter
            ' case, e.g. trace.xml becomes trace.xml.config.
            lssFileName = FindTraceConfig(Nothing)
        ElseIf File.Exists(v_ssFileName) Then
            lssFileName = v_ssFileName
        ElseIf Not Path.HasExtension(v_ssFileName) Then
            lssFileName = FindTraceConfig(v_ssFileName & "." & cssTraceConfigExtension)
        ElseIf Path.GetExtension(v_ssFileName).Substring(1).ToUpper = cssTraceConfigExtension.ToUpper Then
            lssFileName = FindTraceConfig(Path.GetFileName(v_ssFileName))
        Else
            lssFileName = FindTraceConfig(Path.GetFileName(v_ssFileName) & "." & cssTraceConfigExtension)
        End If

        If Not lssFileName Is Nothing AndAlso
           lssFileName.Length > 0 Then
            ' Runs only when a file was found, so a missing configuration leaves log4net
            ' untouched.
            log4net.Config.XmlConfigurator.Configure(New System.IO.FileInfo(lssFileName))
        End If
    End Sub

End Class
