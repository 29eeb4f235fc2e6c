' Builds the URN-prefixed directory strings under which the metadata files for the current
' version, language and system are found, and registers those prefixes in BExFileServices.BExURNs.
' The shared constructor picks a root directory and calls SetMetadataURN. That method maps the
' base prefix to the root plus the system id, then maps the language and MIME prefixes to the
' resolved language folders. The version comes from the application settings and the language from
' the live connection, so most properties return different strings as the connection state
' changes.
Imports System.IO
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.info.Backend

Namespace wadconst
Public Class WADDirectories

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' WADMDLANGFNFIXURN
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Const WADMDLANGFNFIXURN As String = "bwwadmdlangfix://"
    Public Const cWADFIXSERVERBASEURN As String = "bwwadfixserverbase://"
    Public Const s_BWTWIZROOTDIRURN As String = "bwtwizrootdir://"

    ''' <summary>
    ''' Holds the connected system id, or DEFAULT when SetMetadataURN ran without a connection;
    ''' isDefaultSystem compares against it.
    ''' </summary>
    Private Shared sBWSystemId As String

    ''' <summary>
    ''' WAD version and language, NOT user specific
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Shared s_WADMDLANGURN As String = "bwwadmdlang://"

    Private Shared ReadOnly Property s_WADMDNEUTRAL() As String
        Get
            Return "WADMD\V" & Version & "\NN\"
        End Get
    End Property

    Private Shared ReadOnly Property s_WADMDLANG() As String
        Get
            Return cWADFIXSERVERBASEURN & "WADMD\V" & Version & "\" & ISOlang & "\"
        End Get
    End Property

    Public Shared ReadOnly Property customizeLangPrefix() As String
        Get
            Return ISOlang
        End Get
    End Property

    Private Shared ReadOnly Property s_WADMD() As String
        Get
            Return cWADFIXSERVERBASEURN & "WADMD\V" & Version & "\"
        End Get
    End Property


    ''' <summary>
    ''' Relative folder that WADVALIDATION appends to WADMDLANG.
    ''' </summary>
    Private Shared s_WADVALIDATION As String = "TRANSFORM\VALIDATION\"

    Private Shared s_WADFIXTRANSFORM As String = "TRANSFORM\FIXTRANSFORM\"
    Public Shared ReadOnly Property WADFIXTRANSFORM() As String
        Get
            Return WADMDLANG() & s_WADFIXTRANSFORM
        End Get
    End Property

    Private Shared s_WADMDLANGMIMEURN As String = "bwwadmdlangmime://"
    Private Shared ReadOnly Property s_WADMDLANGMIME() As String
        Get
            Return s_WADMDLANG & "MIME\"
        End Get
    End Property
    Public Shared ReadOnly Property WADMDLANGMIME_FN() As String
        Get
            Return BExFileServices.ResolveFilename(WADMDLANGMIME)
        End Get
    End Property

    ''' <summary>
    ''' indicates dir storing user-specific customizing files & deltas
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Shared ReadOnly Property s_WADMDUSERLANG() As String
        Get
            Return "WADMD\V" & Version & "\" & ISOlang & "\"
        End Get
    End Property

    Private Shared ReadOnly Property Version() As String
        Get
            Return PubSettings.AppSettings.MetaDataVersion
        End Get
    End Property

    ''' <summary>
    ''' Returns the connection language as the connection reports it, or EN when not connected.
    ''' Unlike the connected branch of WADMDLANG, it is not upper-cased.
    ''' </summary>
    Private Shared ReadOnly Property ISOlang() As String
        Get
            If Communication.CommunicationFactory.Connected Then
                Return Communication.CommunicationFactory.SAPConnection.BWLanguage
            End If
            Return "EN"
        End Get
    End Property

    ''' <summary>
    ''' indicates dir storing files downloaded from BW incl. signed/deleted/personalized items
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Shared ReadOnly Property s_WADMDUSER() As String
        Get
            Return "WADMD\V" & Version & "\"
        End Get
    End Property

    ''' <summary>
    ''' WAD version and language specific MDITEM stuff, NOT user specific
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Shared ReadOnly Property s_WADMDLANGMDITEM() As String
        Get
            Return cWADFIXSERVERBASEURN & "WADMD\V" & Version & "\" & ISOlang & "\MDITEM\"
        End Get
    End Property

    ''' <summary>
    ''' The first use of the class registers the URNs.
    ''' </summary>
    Shared Sub New()
        ' Runs once, on first use of the class, so the prefixes are registered before any other
        ' member of this class is used.
        SetBaseURNs()
    End Sub

    Private Shared Sub SetBaseURNs()
        Dim strAppDir As String

        ' An unset variable yields Nothing, which VB treats as equal to String.Empty, so only a
        ' non-empty value is taken. A trailing slash or backslash is appended when missing.
        If System.Environment.GetEnvironmentVariable("BEXWAD_METADATADIR") <> String.Empty Then
            strAppDir = System.Environment.GetEnvironmentVariable("BEXWAD_METADATADIR")

            If (Not (strAppDir.EndsWith("\") Or strAppDir.EndsWith("/"))) Then
                strAppDir = strAppDir & "\"
            End If
        End If

        ' Fallbacks in order: the entry assembly's folder plus MD\ when its file name matches the
        ' checked executable name, then a fixed install folder if it exists, else a fixed
        ' temporary folder with a log entry.
        If strAppDir = String.Empty OrElse Not Directory.Exists(strAppDir) Then
            'WAD as Webapp in Browser

            If BExFileServices.ExtractFile(BExFileServices.GetEntryAssemblyFilename).ToLower() = "bexwebapplicationdesigner.exe" Then
                strAppDir = BExFileServices.GetEntryAssemblyDirectory() & "MD\"
            ElseIf Directory.Exists("C:\Program Files\SAP\WAD40\MD") Then
                strAppDir = "C:\Program Files\SAP\WAD40\MD" & "\"
            Else
                Log.Push("Fallback to Default MD Dir?!")
                strAppDir = "C:\temp\MD" & "\"
            End If
        End If

        Log.Push("WAD Root Dir determined as: " & strAppDir)

        SetMetadataURN(strAppDir)
    End Sub

    ''' <summary>
    ''' Public, so callers can force another root. The directory must end with a separator, since
    ''' the system id is appended directly; a root R\ gives R\DEFAULT\ when not connected. The base
    ''' prefix is set first because WADMDLANG and WADMDLANGMIME start with it and are resolved in
    ''' the next lines. The stored paths are fixed when this method runs, while WADMDLANG keeps
    ''' following the connection.
    ''' </summary>
    Public Shared Sub SetMetadataURN(ByVal ifnDir As String)
        Log.Push("WAD Root Dir Forced Set to  " & ifnDir)

        If Communication.CommunicationFactory.Connected Then
            sBWSystemId = Communication.CommunicationFactory.SAPConnection.BWSystem
        Else
            sBWSystemId = "DEFAULT"
        End If

        Log.Push("WAD Root Server dir determined as: " & ifnDir & sBWSystemId & "\")

        SetBExURNSafe(cWADFIXSERVERBASEURN, ifnDir & sBWSystemId & "\")
        SetBExURNSafe(s_WADMDLANGURN, BExFileServices.ResolveFilename(WADMDLANG))
        SetBExURNSafe(s_WADMDLANGMIMEURN, BExFileServices.ResolveFilename(WADMDLANGMIME))
    End Sub

    Public Shared ReadOnly Property isDefaultSystem() As Boolean
        Get
            Return sBWSystemId = "DEFAULT"
        End Get
    End Property

    Private Shared Sub SetBExURNSafe(ByVal iKey As String, ByVal iPath As String)
        SyncLock BExFileServices.BExURNs
            If BExFileServices.BExURNs.ContainsKey(iKey) Then
                BExFileServices.BExURNs.Remove(iKey)
            End If

            BExFileServices.BExURNs.Add(iKey, iPath)

            If iKey.Replace("/"c, "\"c) <> iKey Then
                SetBExURNSafe(iKey.Replace("/"c, "\"c), iPath)
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Only adds the prefix; slashes in the relative name are kept as given.
    ''' </summary>
    Public Shared Function WADMDLANGToURN(ByVal iString As String) As String
        Return s_WADMDLANGURN & iString
    End Function

    Public Shared Function WADMDLANGMIMEToURN(ByVal iString As String) As String
        Return s_WADMDLANGMIMEURN & iString
    End Function

    Public Shared ReadOnly Property WADVALIDATION() As String
        Get
            Return WADMDLANG() & s_WADVALIDATION
        End Get
    End Property

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' WADMDLANG: Directory for WAD MD language specific files (NOT user specific, e.g. MIME).
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Shared ReadOnly Property WADMDLANG() As String
        Get
            ' When connected, the language is upper-cased, so de gives a folder ending in \DE\.
            ' When disconnected, it falls back to s_WADMDLANG with EN.
            If Communication.CommunicationFactory.Connected Then
                Return s_WADMD & Communication.CommunicationFactory.SAPConnection.BWLanguage.ToUpper() & "\"
            Else
                Return s_WADMDLANG
            End If
        End Get
    End Property

    ''' <summary>
    ''' WADMDUSERLANG: Directory for WAD MD language specific files- user specific
    ''' </summary>
    ''' <remarks>currently not used, because the
    ''' relevant changes files for user specific MD are stored in the user's profile</remarks>
    Public Shared ReadOnly Property WADMDUSERLANG() As String
        Get
            ' Returns the same directory as WADMDLANG, so the USER and SYSTEM resource paths share
            ' one language folder.
            Return WADMDLANG
        End Get
    End Property

    Public Shared ReadOnly Property WADMDLANGMDITEM() As String
        Get
            Return WADMDLANG() & "MDITEM\"
        End Get
    End Property

    Public Shared ReadOnly Property WADMDNEUTRAL() As String
        Get
            Return s_WADMDNEUTRAL
        End Get
    End Property


    Public Shared ReadOnly Property WADMDLANGMIME() As String
        Get
            Return WADMDLANG() & "MIME\"
        End Get
    End Property
End Class
End Namespace
