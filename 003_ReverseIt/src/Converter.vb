' Builds a command line for an external converter from settings stored in write-only properties,
' launches it with its output redirected into a pipe, and reports progress and completion through
' events. ConvertMedia checks the file names, assembles the options and calls ConvertAV, which
' creates the pipe and the child process and then enables a borrowed timer. Each Timer1 tick reads
' the pipe; once a read fails, the tick closes every handle, clears all settings and raises
' Complete. CancelConvert instead ends the converter by scanning the process list and terminating
' each process whose executable name ends with the converter's name.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

Friend Class Converter
	Private Declare Function OpenProcess Lib "kernel32.dll" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcId As Integer) As Integer
	Private Declare Function TerminateProcess Lib "kernel32.dll" (ByVal hProcess As Integer, ByVal uExitCode As Integer) As Integer
	Private Declare Function CreateToolhelpSnapshot Lib "kernel32.dll"  Alias "CreateToolhelp32Snapshot"(ByVal lFlags As Integer, ByRef lProcessID As Integer) As Integer
	Private Declare Function ProcessFirst Lib "kernel32.dll"  Alias "Process32First"(ByVal hSnapshot As Integer, ByRef uProcess As PROCESSENTRY32) As Integer
	Private Declare Function ProcessNext Lib "kernel32.dll"  Alias "Process32Next"(ByVal hSnapshot As Integer, ByRef uProcess As PROCESSENTRY32) As Integer

	'Define the PROCESSENTRY32 structure for the Process functions.
	Private Structure PROCESSENTRY32
		Dim dwSize As Integer
		Dim cntUsage As Integer
		Dim th32ProcessID As Integer
		Dim th32DefaultHeapID As Integer
		Dim th32ModuleID As Integer
		Dim cntThreads As Integer
		Dim th32ParentProcessID As Integer
		Dim pcPriClassBase As Integer
		Dim dwFlags As Integer
		<MarshalAs(UnmanagedType.ByValArray, SizeConst:=260)> Dim szExeFile() As Char
	End Structure

	''' <summary>
	''' Kept at class level and refilled by every Process32First and Process32Next call during a
	''' scan; dwSize is reset at the start of each scan.
	''' </summary>
	Dim uProcess As PROCESSENTRY32

	Private WithEvents Timer1 As System.Windows.Forms.Timer

	''' <summary>
	''' Walks a process snapshot and terminates each process whose lower-cased executable name ends
	''' with the lower-cased myName, so a process with a longer name ending the same way is also
	''' ended. Each process handle opened here and the snapshot handle are closed; an error jumps to
	''' the label at the end.
	''' </summary>
	Private Sub CloseAVCLib(ByRef myName As String)
		On Error GoTo The_Error

		Dim hProcess As Integer
		Dim pCharPos As Short
		Dim pVariant As Boolean
		Dim pShortname As String
		Dim lCounter As Short
		Dim lProcessSnapshot As Integer
		Dim lResult As Integer
		Dim hSnapshot As Integer
		Dim lTerminated As Boolean

		lProcessSnapshot = 2

		' The size field must be filled before Process32First, which checks it to know which
		' layout it is writing into.
		uProcess.dwSize = Marshal.SizeOf(uProcess)

		hSnapshot = CreateToolhelpSnapshot(lProcessSnapshot, 0)
		lResult = ProcessFirst(hSnapshot, uProcess)

		Do While lResult
			' szExeFile is a fixed 260-character buffer; the first null marks where the name ends,
			' and the characters before it form the short name compared below.
			pCharPos = InStr(1, uProcess.szExeFile, Chr(0))

			pShortname = LCase(Left(uProcess.szExeFile, pCharPos - 1))

			' Suffix comparison: with myName "Conversion.dll", an entry "conversion.dll" matches,
			' and so would "myconversion.dll".
			If Right(pShortname, Len(myName)) = LCase(myName) Then
				pVariant = True
				lCounter = lCounter + 1
				' A fresh handle is opened for each matching process and closed straight after
				' TerminateProcess, so none outlive the loop.
				hProcess = OpenProcess(1, -1, uProcess.th32ProcessID)
				lTerminated = TerminateProcess(hProcess, 0)
				Call CloseHandle(hProcess)
			End If
			lResult = ProcessNext(hSnapshot, uProcess)
		Loop

		Call CloseHandle(hSnapshot)

The_Error: 
		pVariant = False
	End Sub


	''' <summary>
	''' Asks Windows for the short form of a path into a 255-space buffer; the returned count is the
	''' number of characters written, so Left trims the padding. If the call fails it returns 0 and
	''' the result is an empty string.
	''' </summary>
	Private Function GetShortName(ByVal sLongFileName As String) As String
		On Error Resume Next


		Dim lRetVal As Integer, sShortPathName As String, iLen As Short
		sShortPathName = Space(255)
		iLen = Len(sShortPathName)
		lRetVal = GetShortPathName(sLongFileName, sShortPathName, iLen)
		GetShortName = Left(sShortPathName, lRetVal)

	End Function



	''' <summary>
	''' Converting fires on every timer tick, Complete once the child's output ends, and ErrorEvent
	''' with a message when a conversion cannot start.
	''' </summary>
	Event Converting()
	Event Complete()
	Event ErrorEvent(ByRef ErrorMessage As String)

	''' <summary>
	''' Pipe ends shared between ConvertAV, which creates them, and the timer tick, which reads
	''' ReadHandle and closes it at the end.
	''' </summary>
	Dim ReadHandle As Integer
	Dim WriteHandle As Integer



	''' <summary>
	''' Filled by CreateProcessA; its process and thread handles stay open until the tick that sees
	''' the pipe close.
	''' </summary>
	Dim ProcessInfo As PROCESS_INFORMATION
	Dim StartInfo As STARTUPINFO
	Dim SecurityAtt As SECURITY_ATTRIBUTES


	''' <summary>
	''' Name of the converter executable, looked up in the application directory and also used as
	''' the name suffix that CancelConvert terminates.
	''' </summary>
	Const AVCLIB As String = "Conversion.dll"


	Private Structure PROCESS_INFORMATION
		Dim hProcess As Integer
		Dim hThread As Integer
		Dim dwProcessID As Integer
		Dim dwThreadID As Integer
	End Structure


	Private Structure SECURITY_ATTRIBUTES
		Dim nLength As Integer
		Dim lpSecurityDescriptor As Integer
		Dim bInheritHandle As Integer
	End Structure


	Private Structure STARTUPINFO
		Dim cb As Integer
		Dim lpReserved As Integer
		Dim lpDesktop As Integer
		Dim lpTitle As Integer
		Dim dwX As Integer
		Dim dwY As Integer
		Dim dwXSize As Integer
		Dim dwYSize As Integer
		Dim dwXCountChars As Integer
		Dim dwYCountChars As Integer
		Dim dwFillAttribute As Integer
		Dim dwFlags As Integer
		Dim wShowWindow As Short
		Dim cbReserved2 As Short
		Dim lpReserved2 As Integer
		Dim hStdInput As Integer
		Dim hStdOutput As Integer
		Dim hStdError As Integer
	End Structure

	Private Declare Function CreatePipe Lib "kernel32" (ByRef phReadPipe As Integer, ByRef phWritePipe As Integer, ByRef lpPipeAttributes As SECURITY_ATTRIBUTES, ByVal nSize As Integer) As Integer
	Private Declare Function ReadFile Lib "kernel32" (ByVal hFile As Integer, ByVal lpBuffer As String, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
	Private Declare Function GetShortPathName Lib "kernel32" Alias "GetShortPathNameA" (ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Integer) As Integer
	Private Declare Function CreateProcessA Lib "kernel32" (ByVal lpApplicationName As Integer, ByVal lpCommandLine As String, ByRef lpProcessAttributes As SECURITY_ATTRIBUTES, ByRef lpThreadAttributes As SECURITY_ATTRIBUTES, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByRef lpStartupInfo As STARTUPINFO, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer

	Private Declare Function CloseHandle Lib "kernel32" (ByVal hHandle As Integer) As Integer

	''' <summary>
	''' Runs mCommand as a child process whose standard output and error both go to the write end of
	''' a new pipe, then starts polling the read end every 300 ms.
	''' </summary>
	Private Sub ConvertAV(ByRef mCommand As String)
		On Error Resume Next


		SecurityAtt.nLength = Len(SecurityAtt)
		' The pipe handles must be inheritable, and CreateProcessA is passed 1 for
		' bInheritHandles; without both, the child could not write into WriteHandle.
		SecurityAtt.bInheritHandle = 1
		SecurityAtt.lpSecurityDescriptor = 0

		Dim i As Integer

		i = CreatePipe(ReadHandle, WriteHandle, SecurityAtt, 0)
		If i = 0 Then Exit Sub

		StartInfo.cb = Len(StartInfo)
		' These flags make the child use the hStdOutput and hStdError handles set just below.
		StartInfo.dwFlags = &H100 Or &H1
		StartInfo.hStdOutput = WriteHandle
		StartInfo.hStdError = WriteHandle


		i = CreateProcessA(0, mCommand, SecurityAtt, SecurityAtt, 1, &H20, 0, 0, StartInfo, ProcessInfo)


		If i <> 1 Then
			' Without a child, neither pipe end is wanted, and the caller hears why nothing runs.
			Call CloseHandle(ReadHandle)
			Call CloseHandle(WriteHandle)
			RaiseEvent ErrorEvent("Unable to start Conversion.dll")
			Exit Sub
		End If

		' The parent's copy of the write end is closed so that the pipe breaks once the child
		' exits and closes its own copy; left open, ReadFile in the tick would never fail and
		' Complete would never fire.
		Call CloseHandle(WriteHandle)


		Timer1.Interval = 300
		Timer1.Enabled = True

	End Sub


	''' <summary>
	''' Settings read only by ConvertMedia; an empty string or False means the matching option is
	''' left off the command line. All are cleared after each completed conversion, so they must be
	''' set again for the next one.
	''' </summary>
	Dim cVideoFourCCTag As String
	Dim cVideoFrameRate As String
	Dim cVideoSize As String
	Dim cVideoBitrate As String
	Dim cVideoCodec As String
	Dim cVideoBitrateTolerance As String
	Dim cAudioChannels As String
	Dim cAudioFourCCTag As String
	Dim cAudioBitrate As String
	Dim cAudioCodec As String
	Dim cAudioSamples As String
	Dim cTargetFormat As String
	Dim cDeInterlace As Boolean
	Dim cSameQuality As Boolean

    Public WriteOnly Property RateControlBuffer() As String
        Set(ByVal Value As String)
            cRateControlBuffer = Value
        End Set
    End Property

	Public WriteOnly Property VideoBitrateTolerance() As String
		Set(ByVal Value As String)
			cVideoBitrateTolerance = Value
		End Set
	End Property

	Public WriteOnly Property TargetFormat() As String
		Set(ByVal Value As String)
			cTargetFormat = Value
		End Set
	End Property



	Public WriteOnly Property GroupOfPictureSize() As String
		Set(ByVal Value As String)
			cGroupOfPictureSize = Value
		End Set
	End Property

	Public WriteOnly Property VideoQuantiserScale() As String
		Set(ByVal Value As String)
			cVideoQuantiserScale = Value
		End Set
	End Property

	Public WriteOnly Property MaxVideoBitrate() As String
		Set(ByVal Value As String)
			cMaxVideoBitrate = Value
		End Set
	End Property

	Public WriteOnly Property SourceFile() As String
		Set(ByVal Value As String)
			cSourceFile = Value
		End Set
	End Property
	Dim cSourceFile As String


	Public WriteOnly Property DestFile() As String
		Set(ByVal Value As String)
			cDestFile = Value
		End Set
	End Property

	Public WriteOnly Property DeInterlace() As Boolean
		Set(ByVal Value As Boolean)
			cDeInterlace = Value
		End Set
	End Property

	Public WriteOnly Property SameQuality() As Boolean
		Set(ByVal Value As Boolean)
			cSameQuality = Value
		End Set
	End Property

	Public WriteOnly Property VideoSize() As String
		Set(ByVal Value As String)
			cVideoSize = Value
		End Set
	End Property
	Public WriteOnly Property VideoBitrate() As String
		Set(ByVal Value As String)
			cVideoBitrate = Value
		End Set
	End Property

	Public WriteOnly Property VideoFrameRate() As String
		Set(ByVal Value As String)
			cVideoFrameRate = Value
		End Set
	End Property


	Public WriteOnly Property VideoCodec() As String
		Set(ByVal Value As String)
			cVideoCodec = Value
		End Set
	End Property

	Public WriteOnly Property VideoFourCCTag() As String
		Set(ByVal Value As String)
			cVideoFourCCTag = Value
		End Set
	End Property


	Public WriteOnly Property VideoAspectRatio() As String
		Set(ByVal Value As String)
			cVideoAspectRatio = Value
		End Set
	End Property

	Public WriteOnly Property ForceFormat() As String
		Set(ByVal Value As String)
			cForceFormat = Value
		End Set
	End Property

	Public WriteOnly Property AudioBitrate() As String
		Set(ByVal Value As String)
			cAudioBitrate = Value
		End Set
	End Property
	Public WriteOnly Property AudioCodec() As String
		Set(ByVal Value As String)
			cAudioCodec = Value
		End Set
	End Property
	Public WriteOnly Property AudioFourCCTag() As String
		Set(ByVal Value As String)
			cAudioFourCCTag = Value
		End Set
	End Property

	Public WriteOnly Property AudioSamples() As String
		Set(ByVal Value As String)
			cAudioSamples = Value
		End Set
	End Property

	Public WriteOnly Property AudioChannels() As String
		Set(ByVal Value As String)
			cAudioChannels = Value
		End Set
	End Property

	Dim cVideoAspectRatio As String
	Dim cForceFormat As String


	Dim cDestFile As String


    Dim cVideoQuantiserScale As String
    Dim cRateControlBuffer As String

	Dim cGroupOfPictureSize As String
	Dim cMaxVideoBitrate As String

	''' <summary>
	''' Checks that both file names are set (source first, so only one error is raised), appends one
	''' option per non-empty setting in a fixed order regardless of the order the properties were
	''' set, and hands the command to ConvertAV if the converter exists.
	''' </summary>
	Sub ConvertMedia(ByRef OverWrite As Boolean)

		On Error Resume Next

		Dim mCommand As String
		Dim mOptions As String = ""

		If cSourceFile = "" Then
			RaiseEvent ErrorEvent("No source filename defined")
			Exit Sub
		Else
			If cDestFile = "" Then
				RaiseEvent ErrorEvent("No destination filename defined")
				Exit Sub
			End If
		End If

		If OverWrite Then
			mOptions = mOptions + "-y "
		End If

		If cVideoBitrate <> "" Then

			mOptions = mOptions + "-b " + cVideoBitrate + " "
		End If
		If cVideoFrameRate <> "" Then
			mOptions = mOptions + "-r " + cVideoFrameRate + " "
		End If
		If cVideoSize <> "" Then
			mOptions = mOptions + "-s " + cVideoSize + " "
		End If
		If cVideoCodec <> "" Then
			mOptions = mOptions + "-vcodec " + cVideoCodec + " "
		End If
		If cVideoFourCCTag <> "" Then
			mOptions = mOptions + "-vtag " + cVideoFourCCTag + " "
		End If
		If cVideoAspectRatio <> "" Then
			mOptions = mOptions + "-aspect " + cVideoAspectRatio + " "
		End If
		If cVideoBitrateTolerance <> "" Then
			mOptions = mOptions + "-bt " + cVideoBitrateTolerance + " "
		End If
		If cForceFormat <> "" Then
			mOptions = mOptions + "-f " + cForceFormat + " "
		End If
		If cTargetFormat <> "" Then
			mOptions = mOptions + "-target " + cTargetFormat + " "
		End If
		If cRateControlBuffer <> "" Then
			mOptions = mOptions + "-bufsize " + cRateControlBuffer + " "
		End If
		If cGroupOfPictureSize <> "" Then
			mOptions = mOptions + "-g " + cGroupOfPictureSize + " "
		End If
		If cVideoQuantiserScale <> "" Then
			mOptions = mOptions + "-qscale " + cVideoQuantiserScale + " "
		End If

		If cMaxVideoBitrate <> "" Then
			mOptions = mOptions + "-maxrate " & cMaxVideoBitrate & " "
		End If

		If cDeInterlace Then
			mOptions = mOptions + "-deinterlace "
		End If

		If cSameQuality Then
			mOptions = mOptions + "-sameq "
		End If


		If cAudioCodec <> "" Then
			mOptions = mOptions + "-acodec " + cAudioCodec + " "
		End If

		If cAudioFourCCTag <> "" Then
			mOptions = mOptions + "-atag " + cAudioFourCCTag + " "
		End If
		If cAudioBitrate <> "" Then
			mOptions = mOptions + "-ab " + cAudioBitrate + " "
		End If

		If cAudioSamples <> "" Then
			mOptions = mOptions + "-ar " + cAudioSamples + " "
		End If

		If cAudioChannels <> "" Then
			mOptions = mOptions + "-ac " + cAudioChannels + " "
		End If
		' Example: with OverWrite True, VideoBitrate "800k", source a.avi and destination b.mp4,
		' mOptions is "-y -b 800k " and the command becomes the short converter path, then -i
		' "a.avi" -y -b 800k "b.mp4". The short path keeps the unquoted executable path free of
		' spaces.
		mCommand = GetShortName(My.Application.Info.DirectoryPath + "\" + AVCLIB) + " -i " + ControlChars.Quote + cSourceFile + ControlChars.Quote + " " + mOptions + ControlChars.Quote + cDestFile + ControlChars.Quote

		' The command is built before this check; if the converter is missing, the command is
		' discarded.
		If Dir(My.Application.Info.DirectoryPath + "\" + AVCLIB) = "" Then
			RaiseEvent ErrorEvent("Unable to locate Conversion.dll")
			Exit Sub
		Else
			ConvertAV(mCommand)
		End If

	End Sub


	Sub New()
		MyBase.New()

		On Error Resume Next

		' Uses the timer owned by Main, so ticks arrive on that form's message loop; WithEvents
		' attaches Timer1_Tick to it.
		Timer1 = Main.Timer1

	End Sub


	''' <summary>
	''' Each tick reads up to 256 bytes from the pipe only to learn whether the child is still
	''' writing; the text itself is not used.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		On Error Resume Next
		Dim myBuffer As String = New String(Chr(0), 256)
		Dim BytesRead As Integer
		Dim ReadResult As Integer


		' ReadFile waits until the child writes something or the pipe breaks, and returns 0 in the
		' latter case.
		ReadResult = ReadFile(ReadHandle, myBuffer, 256, BytesRead, 0)

		RaiseEvent Converting()

		' A failed read means the child has exited, or been killed by CancelConvert, and no writer
		' remains on the pipe.
		If ReadResult = 0 Then

			CloseHandle(ProcessInfo.hProcess)
			CloseHandle(ProcessInfo.hThread)
			Call CloseHandle(ReadHandle)


			' The timer stops first so that no further tick reads the closed handle; the settings
			' reset means a new conversion starts with no options.
			Timer1.Enabled = False
			cSourceFile = ""
			cDestFile = ""
			cVideoBitrate = ""
			cVideoFrameRate = ""
			cVideoSize = ""
			cVideoCodec = ""
			cVideoFourCCTag = ""
			cVideoAspectRatio = ""
			cForceFormat = ""
            cRateControlBuffer = ""
            cGroupOfPictureSize = ""
            cVideoQuantiserScale = ""
            cVideoBitrateTolerance = ""
            cMaxVideoBitrate = ""
			cAudioCodec = ""
			cAudioFourCCTag = ""
			cAudioBitrate = ""
			cAudioSamples = ""
			cAudioChannels = ""
			cDeInterlace = False
			cSameQuality = False

            RaiseEvent Complete()
		End If

	End Sub

	''' <summary>
	''' Terminates the converter by name; the next tick then sees the broken pipe and runs the usual
	''' cleanup and Complete event.
	''' </summary>
	Sub CancelConvert()
		On Error Resume Next

		Call CloseAVCLib(AVCLIB)

	End Sub

End Class
