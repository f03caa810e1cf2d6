Imports System.Runtime.InteropServices
Imports xcore

Public Class FilterEngine

  ''' <summary>
  ''' These values are returned from PacketMatched to the native engine as its verdict.
  ''' </summary>
  Private Const ACTION_ALLOW As Integer = 0
  Private Const ACTION_BLOCK As Integer = 1
  Private Const ACTION_NONE As Integer = 2

  ' Error codes
  Private Const ERRORCODE_GENERAL As Integer = 1
  Private Const ERRORCODE_NODRIVER As Integer = 2

  ' Match Phrases and IP Addresses are stored as a collection of strings
  ' Phrases seperated by newline
  Private Const STRING_DELIM As Char = ControlChars.Lf

  Private Const QUERY_TIME_MS As UInteger = 2000
  Private Const BALLOON_SHOW_MS As UInteger = 5000

  ''' <summary>
  ''' Query holds one entry per distinct match string. status stays ACTION_NONE until decided, and
  ''' nRefs counts callbacks waiting on it.
  ''' </summary>
  Private Class Query
    Public key As String
    Public phrase As String
    Public strSrcAddr As String
    Public srcPort As Integer
    Public strDestAddr As String
    Public destPort As Integer
    Public strProcessName As String
    Public strModulePathName As String
    Public timeStart As UInteger
    Public status As Integer
    Public nRefs As Integer
  End Class

  Private Delegate Function PacketMatchedCallback(<MarshalAs(UnmanagedType.LPStr)> ByVal sourceAddr As String, ByVal sourcePort As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal destAddr As String, ByVal destPort As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal processName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal modulePathName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal matchStrings As String) As Integer
  Private Delegate Sub MessageBlockedCallback(<MarshalAs(UnmanagedType.LPStr)> ByVal matchStrings As String)

  <DllImport("FilterEngine.dll", EntryPoint:="FilterEngine_Start")> Private Shared Function FilterEngine_Start(ByVal fnPacketMatched As PacketMatchedCallback, ByVal fnMessageBlocked As MessageBlockedCallback, ByRef errorCode As Integer, <MarshalAs(UnmanagedType.LPStr)> ByRef matchStrings As String) As Integer
  End Function
  <DllImport("FilterEngine.dll", EntryPoint:="FilterEngine_Stop")> Private Shared Sub FilterEngine_Stop()
  End Sub
  <DllImport("FilterEngine.dll", EntryPoint:="FilterEngine_SetConfig", CharSet:=CharSet.Ansi)> Private Shared Sub FilterEngine_SetConfig(ByVal matchStrings As String, ByVal allowIPs As String, ByVal blockIPs As String)
  End Sub

  ''' <summary>
  ''' The delegates are kept in fields so the garbage collector cannot reclaim them while the
  ''' native engine still holds the function pointers handed over in FilterEngine_Start.
  ''' </summary>
  Private proxyPacketMatchedCallback As New PacketMatchedCallback(AddressOf PacketMatched)
  Private proxyMessageBlockedCallback As New MessageBlockedCallback(AddressOf MessageBlocked)

  Private WithEvents notifyTimer As New Timer
  Private notifyMsg As String = Nothing

  Private listPhrases As New List(Of String)
  Private listIPs As New Dictionary(Of String, Boolean)
  Private bRunning As Boolean = False

  ' Duplicate queries
  Private queryList As New Dictionary(Of String, Query)
  ' Query dialog
  Private askForm As frmPrompt
  Private bExitReq As Boolean

  ' Flag indicating notify balloon is active
  Private bBalloon As Boolean = False
  ' Tick count at time balloon was shown
  Private timeBalloon As UInteger

  Private nAllowedInterceptions As Long = 0
  Private nBlockedInterceptions As Long = 0

  Sub New()
  End Sub

  Public ReadOnly Property Running() As Boolean
    Get
      Return bRunning
    End Get
  End Property

  Public ReadOnly Property AllowedInterceptions() As Long
    Get
      ' Long reads are not atomic on 32-bit processes, so counters are read under the same lock
      ' that updates them.
      SyncLock GetType(FilterEngine)
        Return nAllowedInterceptions
      End SyncLock
    End Get
  End Property

  Public ReadOnly Property BlockedInterceptions() As Long
    Get
      SyncLock GetType(FilterEngine)
        Return nBlockedInterceptions
      End SyncLock
    End Get
  End Property

  Public Sub SetMatchStrings(ByVal listPhrases() As String)
    ' This replaces all earlier phrases. The driver sees them only after UpdateConfig.
    Me.listPhrases.Clear()
    Dim phrase As String
    For Each phrase In listPhrases
      Me.listPhrases.Add(phrase)
    Next
  End Sub

  Public Sub ClearAddrFilter()
    SyncLock GetType(FilterEngine)
      listIPs.Clear()
    End SyncLock
  End Sub

  Public Sub AddAddrFilter(ByVal addr As String, ByVal bAllow As Boolean)
    SyncLock GetType(FilterEngine)
      ' Assigning through the indexer replaces any earlier decision for the same address.
      listIPs(addr) = bAllow
    End SyncLock
  End Sub

  Public Function GetFilterMap() As Dictionary(Of String, Boolean)
    Dim mapRet As New Dictionary(Of String, Boolean)
    SyncLock GetType(FilterEngine)
      Dim pair As KeyValuePair(Of String, Boolean)
      For Each pair In listIPs
        ' A copy is returned so callers can enumerate without holding the lock.
        mapRet.Add(pair.Key, pair.Value)
      Next
    End SyncLock
    Return mapRet
  End Function

  Public Sub UpdateConfig()
    Dim strPhrases As String = ""
    Dim phrase As String
    For Each phrase In listPhrases
      ' The phrases are newline-joined with no trailing delimiter, so {"a","b"} gives "a" & Lf &
      ' "b" and an empty list gives "".
      If strPhrases.Length Then strPhrases &= STRING_DELIM
      strPhrases &= phrase
    Next

    Dim strAllowIPs As String = ""
    Dim strBlockIPs As String = ""
    Dim pairIP As KeyValuePair(Of String, Boolean)
    ' True entries go to the allow list and False entries to the block list.
    For Each pairIP In listIPs
      If (pairIP.Value = True) Then
        If strAllowIPs.Length Then strAllowIPs &= STRING_DELIM
        strAllowIPs &= pairIP.Key
      Else
        If strBlockIPs.Length Then strBlockIPs &= STRING_DELIM
        strBlockIPs &= pairIP.Key
      End If
    Next

    FilterEngine_SetConfig(strPhrases, strAllowIPs, strBlockIPs)
  End Sub

  Public Function StartEngine(ByRef bDriverNotLoaded As Boolean, ByRef strErr As String) As Boolean

    bDriverNotLoaded = False
    ' When already running, nothing is restarted and the driver flag stays False.
    If (bRunning) Then
      Return True
    End If

    ' The driver receives the current phrases and address lists before it starts filtering.
    UpdateConfig()

    Dim errorCode As Integer
    If (FilterEngine_Start(proxyPacketMatchedCallback, proxyMessageBlockedCallback, errorCode, strErr)) Then

      bRunning = True
      bExitReq = False

      ' Every 200 ms the tick picks up pending queries and notifications.
      notifyTimer.Interval = 200
      notifyTimer.Start()

      Return True
    End If

    ' bDriverNotLoaded is set only for ERRORCODE_NODRIVER. Other failures leave it False, with
    ' details in strErr.
    If (errorCode = ERRORCODE_NODRIVER) Then
      bDriverNotLoaded = True
    End If

    Return False
  End Function

  Public Sub StopEngine()
    ' The flag is set first so callbacks still waiting in PacketMatched return ACTION_ALLOW,
    ' since no dialog will answer them once the timer stops.
    bExitReq = True
    FilterEngine_Stop()
    notifyTimer.Stop()
    notifyMsg = Nothing
    bRunning = False

  End Sub

  ''' <summary>
  ''' Any BlockMode other than "Prompt", including the "Auto" default, blocks at once without
  ''' asking.
  ''' </summary>
  Private Function PacketMatched(<MarshalAs(UnmanagedType.LPStr)> ByVal sourceAddr As String, ByVal sourcePort As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal destAddr As String, ByVal destPort As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal processName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal modulePathName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal matchStrings As String) As Integer

    ' If mode is Auto...
    If (core.myAppSettings.getValue("BlockMode", "Auto") <> "Prompt") Then
      ' ... Block without validating with the components source address, port number and process name
      SyncLock GetType(FilterEngine)
        nBlockedInterceptions += 1
      End SyncLock
      Return ACTION_BLOCK
    End If

    ' Upper-casing the key makes matches that differ only in case share one query and one
    ' decision.
    Dim strQueryKey As String = matchStrings.ToUpper

    SyncLock GetType(FilterEngine)
      Dim qry As Query = Nothing
      If (Not queryList.TryGetValue(strQueryKey, qry)) Then
        ' First instance of this query
        qry = New Query
        qry.key = strQueryKey
        qry.phrase = matchStrings
        qry.strSrcAddr = sourceAddr
        qry.srcPort = sourcePort
        qry.strDestAddr = destAddr
        qry.destPort = destPort
        qry.strProcessName = processName
        qry.strModulePathName = modulePathName
        qry.status = ACTION_NONE
        qry.nRefs = 1
        queryList.Add(strQueryKey, qry)
      ElseIf (qry.status = ACTION_NONE) Then
        ' Query in progress, add duplicate count
        qry.nRefs += 1
      Else
        ' Query has evaluated to allow or block, return decision
        If (qry.status = ACTION_BLOCK) Then
          nBlockedInterceptions += 1
        Else
          nAllowedInterceptions += 1
        End If
        ' Until the entry expires, repeat matches reuse the decision without prompting. They are
        ' counted but do not touch nRefs.
        Return qry.status
      End If
    End SyncLock

    ' This blocks the native callback thread, polling every 100 ms until the UI thread sets a
    ' decision or StopEngine sets bExitReq.
    While True

      If (bExitReq) Then
        SyncLock GetType(FilterEngine)
          nAllowedInterceptions += 1
          ' No dialog answers this query now; once no callback waits on it, it is dropped, so a
          ' restarted engine neither asks for it nor keeps its decision.
          Dim qry As Query = queryList(strQueryKey)
          qry.nRefs -= 1
          If (qry.nRefs = 0) Then queryList.Remove(strQueryKey)
        End SyncLock
        Return ACTION_ALLOW
      End If

      Threading.Thread.Sleep(100)

      ' The query object can be removed from the query list if the user changes
      ' settings using the GUI on the UI thread
      SyncLock GetType(FilterEngine)
        Dim qry As Query = queryList(strQueryKey)
        If (qry.status <> ACTION_NONE) Then
          ' Query has evaluated to allow or block
          qry.nRefs -= 1
          If (qry.status = ACTION_BLOCK) Then
            nBlockedInterceptions += 1
          Else
            nAllowedInterceptions += 1
          End If
          Return qry.status
        End If
      End SyncLock

    End While

  End Function

  Private Sub MessageBlocked(ByVal matchStrings As String)
    ' Phrases arrive newline-separated and are joined with spaces for a one-line balloon.
    matchStrings = matchStrings.Replace(STRING_DELIM, " ")
    SyncLock GetType(FilterEngine)
      ' Only the latest message is kept, so one arriving before the next tick replaces an unread
      ' one.
      notifyMsg = "Phrase(s): '" & matchStrings & "' detected and blocked."
    End SyncLock
  End Sub

  Private Sub NotifyTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles notifyTimer.Tick
    ' Timer exists soley to display notifications and display the prompt dialog
    ' Query being displayed by dialog
    Dim queryPending As Query = Nothing
    SyncLock GetType(FilterEngine)
      ' Process the query list
      ' Track the query being processed by the dialog

      ' Enumeration of the values is fine, but removal of elements means
      ' I can't enumerate - so copy the key/values into an array for enumeration
      ' The copy operation is a shallow copy - the array elements 'point' to
      ' the entries in the original dictionary
      Dim arryQueries(0 To queryList.Count - 1) As Query
      queryList.Values.CopyTo(arryQueries, 0)

      ' Only the last pending entry in enumeration order goes to the dialog on this tick. Other
      ' entries wait for later ticks.
      For Each qry As Query In arryQueries
        If (qry.status = ACTION_NONE) Then
          queryPending = qry
          ' Dialog exists on UI thread
        ElseIf (qry.nRefs = 0) And (GetTickCount() - qry.timeStart > QUERY_TIME_MS) Then
          ' Query is evaluated and has timed out - remove it
          queryList.Remove(qry.key)
        End If
      Next

    End SyncLock

    ' ShowDialog runs a nested message loop, so this handler fires again while the dialog is
    ' open; a non-Nothing askForm stops a second dialog from opening. The lock is not held while
    ' the dialog is up, so callbacks keep queuing.
    If (queryPending IsNot Nothing) And (askForm Is Nothing) Then
      ' New query & dialog can only be displayed if the current query is not being processed
      ' Variables holding the post dialogue state of the IP list and block decision
      Dim bFound As Boolean
      Dim bAllow As Boolean
      SyncLock GetType(FilterEngine)
        ' We won't create a dialog when an existing IP block list entry is found
        bFound = listIPs.TryGetValue(queryPending.strDestAddr, bAllow)
      End SyncLock

      If (Not bFound) Then
        ' Create the dialog to query the user
        askForm = New frmPrompt
        Dim strProcInfo As String = ""
        If (queryPending.strProcessName.Length) Then
          If (queryPending.strModulePathName.Length) Then
            strProcInfo = queryPending.strProcessName & " (" & IO.Path.GetFileName(queryPending.strModulePathName) & ")"
          Else
            strProcInfo = queryPending.strProcessName
          End If
        End If
        ' Update info displayed in the dialog
        askForm.lblInfo.Text = "IP Address: " & queryPending.strDestAddr & ", Port " & queryPending.destPort & vbCrLf & _
                               "Phrase(detected) : " & queryPending.phrase & vbCrLf & _
                               strProcInfo & vbCrLf & _
                               queryPending.strModulePathName

        askForm.chkAlways.Text = "Always do this action for the IP: " & queryPending.strDestAddr

        ' Display the modal dialog
        askForm.ShowDialog()

        ' The user's decision
        bAllow = askForm.Allow
        If (askForm.chkAlways.Checked) Then
          ' If the user wants to remember this decision - update the IP filter map
          SyncLock GetType(FilterEngine)
            listIPs(queryPending.strDestAddr) = bAllow
          End SyncLock
        End If
        askForm.Dispose()
        askForm = Nothing
      End If

      SyncLock GetType(FilterEngine)
        ' Update the query status
        queryPending.timeStart = GetTickCount()
        If (bAllow) Then
          queryPending.status = ACTION_ALLOW
        Else
          queryPending.status = ACTION_BLOCK
        End If
      End SyncLock

    End If

    ' Handle messages from the kernel mode driver
    Dim notifyMsg As String = Nothing
    SyncLock GetType(FilterEngine)
      If (Me.notifyMsg IsNot Nothing) Then
        ' The message is taken and cleared under the lock, so each one is shown once.
        notifyMsg = Me.notifyMsg
        Me.notifyMsg = Nothing
      End If
    End SyncLock
    If (notifyMsg IsNot Nothing AndAlso core.myAppSettings.getValue("ShowNotifications", 1) = 1) Then
      core.AppContext.appIcon.ShowBalloonTip(BALLOON_SHOW_MS, "Firewall Fortify", notifyMsg, ToolTipIcon.Info)
      ' Note that the balloon is showing
      bBalloon = True
      ' Note time balloon created
      timeBalloon = GetTickCount()
    End If

    ' Hide balloon if its showing and timeout has expired
    If (bBalloon AndAlso (GetTickCount() - timeBalloon > BALLOON_SHOW_MS)) Then
      ' Reset flag
      bBalloon = False
      ' Refresh system tray icon
      ' Hide or unhide are both required
      core.AppContext.appIcon.Visible = False
      core.AppContext.appIcon.Visible = True
    End If
  End Sub

  Private Function GetTickCount() As UInteger
    ' Environment.TickCount turns negative after about 24.9 days. Masking maps it onto 0 to
    ' 4294967295, so -1 becomes 4294967295.
    Return CUInt(CLng(Environment.TickCount) And &HFFFFFFFFL)
  End Function

End Class
