' Plays an audio file through the Windows MCI command interface and stops it again. The path held
' in FileName is turned into its short form, and that short form names the MCI device in both the
' play and the close commands, so Stoppa closes what the last Play opened. Setting FileName to a
' different value closes the current sound first.
#Region "Audio"
Public Class clsSuoni

#Region "Variabili"

    Private m_ShortFileName As String = String.Empty
    Private m_FileName As String = String.Empty

#End Region

#Region "Dichiarazioni API"

    ' A Declare passes its Strings by reference: no answer is wanted, so an empty one is passed
    ' rather than Nothing, which Mono's marshalling does not take.
    Declare Function mciSendString Lib "winmm.dll" Alias "mciSendString" (ByVal lpstrCommand As String, ByVal lpstrReturnString As String, ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer

    Declare Function GetShortPathName Lib "kernel32.dll" Alias "GetShortPathName" (ByVal lpszLongPath As String, _
    ByVal lpszShortPath As System.Text.StringBuilder, _
    ByVal cchBuffer As Integer) _
    As Integer

#End Region

#Region "Procedure New"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal fileName As String)
        Me.New()
        Me.m_FileName = fileName
    End Sub

#End Region

#Region "Procedure e Funzioni"

    Public Property FileName() As String
        Get
            Return Me.m_FileName
        End Get
        Set(ByVal value As String)
            If Not Me.m_FileName.Equals(value) Then
                Stoppa()
                Me.m_FileName = value
            End If
        End Set
    End Property

    Public Sub Play()
        Me.Play(False)
    End Sub
    Public Sub PlaySync()
        Me.Play(True)
    End Sub

    ''' <summary>
    ''' Shared by Play and PlaySync: a blank or whitespace-only name is rejected before any MCI
    ''' call, and any exception from the call itself is swallowed.
    ''' </summary>
    Private Sub Play(ByVal sync As Boolean)
        If Me.FileName.Trim.Length = 0 Then
            Throw New ArgumentException("Nome file non valido")
        End If

        ' The short path has no spaces, which MCI would otherwise read as separators between words
        ' of the command. It is kept in a field because Stoppa must close the device under the
        ' same name.
        Me.m_ShortFileName = Me.GetShortFileName(FileName)
        Me.Stoppa()
        Dim mciString As String = "play " & Me.m_ShortFileName
        If sync Then
            ' With wait, mciSendString returns only when playback ends, so PlaySync blocks its
            ' caller until then.
            mciString &= " wait"
        End If
        Try
            mciSendString(mciString, "", 0, 0)
        Catch ex As Exception
            ' anche silenziosamente...
        End Try
    End Sub

    Public Sub Stoppa()
        Dim mciString As String = "close " & Me.m_ShortFileName
        mciSendString(mciString, "", 0, 0)
    End Sub

    Private Function GetShortFileName(ByVal fileName As String) As String
        ' 260 characters is the classic Windows path limit. If the conversion fails, the builder
        ' stays empty, and so does the returned name.
        Dim shortPath As New System.Text.StringBuilder(260)
        GetShortPathName(Me.m_FileName, shortPath, shortPath.Capacity)
        Return shortPath.ToString
    End Function

#End Region

End Class
#End Region
