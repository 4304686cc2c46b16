Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Module basCommonDialog
	
	'The fields of the OPENFILENAME structure specify options.
	
	Public Structure OPENFILENAME
		''' <summary>
		''' Passed ByRef straight to the comdlg32 calls, so the field order and sizes must match the
		''' Win32 OPENFILENAME layout exactly. Handles and pointers are held in 32-bit Integer
		''' fields, so the layout only lines up in a 32-bit process.
		''' </summary>
		Dim nStructSize As Integer
		''' <summary>
		''' The dialog is shown modal to this window.
		''' </summary>
		Dim hwndOwner As Integer
		Dim hInstance As Integer
		Dim sFilter As String
		Dim sCustomFilter As String
		Dim nMaxCustFilter As Integer
		Dim nFilterIndex As Integer
		Dim sFile As String
		Dim nMaxFile As Integer
		Dim sFileTitle As String
		Dim nMaxTitle As Integer
		Dim sInitialDir As String
		Dim sDialogTitle As String
		Dim flags As Integer
		Dim nFileOffset As Short
		Dim nFileExtension As Short
		Dim sDefFileExt As String
		Dim nCustData As Integer
		Dim fnHook As Integer
		Dim sTemplateName As String
	End Structure
	
	' Used by GetOpenFileName and GetSaveFileName API calls to define file selection criteria.
	Public Const OFN_ALLOWMULTISELECT As Integer = &H200s ' Specifies that the File Name list box allows multiple selections. If you also set the OFN_EXPLORER
	Public Const OFN_CREATEPROMPT As Integer = &H2000s ' If the user specifies a file that does not exist, this flag causes the dialog box to prompt the user for permission to create the file.
	Public Const OFN_ENABLEHOOK As Integer = &H20s ' Enables a template to override the File Open or File Save dialog box. The lpfnHook member must
	Public Const OFN_ENABLETEMPLATE As Integer = &H40s ' Specifies that the lpTemplateName member is a pointer to the name of a dialog template resou
	Public Const OFN_ENABLETEMPLATEHANDLE As Integer = &H80s ' Specifies that the hInstance member is a handle to a memory object containing a dialog template. If this flag
	Public Const OFN_EXPLORER As Integer = &H80000 ' Use the Explorer-style dialog box. If you do not set this flag, the hook function uses the old-style dialog
	Public Const OFN_EXTENSIONDIFFERENT As Integer = &H400s ' Specifies that the user typed a file name extension that differs from the extension specified by lpstrDefExt.
	Public Const OFN_FILEMUSTEXIST As Integer = &H1000s ' Specifies that the user can type only names of existing files in the File Name entry field. If this flag is s
	Public Const OFN_HIDEREADONLY As Integer = &H4s ' Hides the Read Only check box.
	Public Const OFN_LONGNAMES As Integer = &H200000 'Causes the dialog box to uses long file names.
	Public Const OFN_NOCHANGEDIR As Integer = &H8s ' Restores the current directory to its original value if the user changed the directory while searching for
	Public Const OFN_NODEREFERENCELINKS As Integer = &H100000 ' Directs the dialog box to return the path and file name of the selected shortcut (.LNK) file. If th
	Public Const OFN_NOLONGNAMES As Integer = &H40000 ' Causes the dialog box to use short file names (8.3 format). Long file name is the default.
	Public Const OFN_NONETWORKBUTTON As Integer = &H20000 ' Hides and disables the Network button.
	Public Const OFN_NOREADONLYRETURN As Integer = &H8000 ' Specifies that the returned file does not have the Read Only check box selected and is not in a write-protected
	Public Const OFN_NOTESTFILECREATE As Integer = &H10000 ' Specifies that the file is not created before the dialog box is closed. This flag should be specified if the appl
	Public Const OFN_NOVALIDATE As Integer = &H100s ' Specifies that the common dialog box allows invalid characters in the returned file name.
	Public Const OFN_OVERWRITEPROMPT As Integer = &H2s ' Causes the Save As dialog box to generate a message box if the selected file already exists. The user must conf
	Public Const OFN_PATHMUSTEXIST As Integer = &H800s ' Specifies that the user can type only valid paths and file names. If this flag is used and the user types an inval
	Public Const OFN_READONLY As Integer = &H1s ' Causes the Read Only check box to be initially checked when the dialog box is created. This flag indicates the stat
	Public Const OFN_SHAREAWARE As Integer = &H4000s ' Specifies that if a call to the OpenFile function fails because of a network sharing violation, the error is ignored
	Public Const OFN_SHAREFALLTHROUGH As Integer = 2 ' File name is returned whatever the violation.
	Public Const OFN_SHARENOWARN As Integer = 1 ' No message is displayed but user has chosen a locked File.
	Public Const OFN_SHAREWARN As Integer = 0 ' This is the default message displayed if no sharing constant is specified
	Public Const OFN_SHOWHELP As Integer = &H10s ' Causes the dialog box to display the Help button.
	Public Const OFS_MAXPATHNAME As Integer = 260 ' In Win32, the constant for the maximum length allowed for the path/filename is 260 characters
	
	' Convenience constants to define the OFS_FILE_OPEN_FLAGS and OFS_FILE_SAVE_FLAGS, which are used when calling the GetOpenFileName
	' and GetSaveFileName API functions.
	Public Const OFS_FILE_OPEN_FLAGS As Integer = OFN_EXPLORER Or OFN_ALLOWMULTISELECT Or OFN_FILEMUSTEXIST Or OFN_HIDEREADONLY
	Public Const OFS_FILE_SAVE_FLAGS As Integer = OFN_EXPLORER Or OFN_OVERWRITEPROMPT Or OFN_HIDEREADONLY
	
	' Structure used by the ChooseFont API call.
	Public Structure CHOOSEFONT
		Dim lStructSize As Integer ' Size, in bytes, of this data structure.
		Dim hwndOwner As Integer ' Window handle to the parent window
		Dim hdc As Integer ' Handle to a device context; ignored unless the CF_PRINTERFONTS, CF_BOTH,
		Dim lpLogFont As Integer ' Address (pointer) to a LOGFONT structure.
		Dim iPointSize As Integer ' In 1/10 point units
		Dim flags As Integer ' see below
		Dim rgbColors As Integer ' RGB (Red Green Blue) long integer value for the selected color.
		Dim lCustData As Integer ' User defined data
		Dim lpfnHook As Integer ' Can be a pointer to a FARPROC which is a hook-function using the CFHookProc definition
		Dim lpTemplateName As String ' Not used
		Dim hInstance As Integer ' Handle to a globally allocated block containing a dialog box template.
		Dim lpszStyle As String ' Points to a buffer to contain the style name
		Dim nFontType As Short '  Set to one of 3 values: SCREEN_FONTTYPE, PRINTER_FONTTYPE, or BOTH_FONTTYPE
		''' <summary>
		''' Padding field that keeps nSizeMin and nSizeMax at the offsets ChooseFontA reads;
		''' removing it shifts both fields by two bytes.
		''' </summary>
		Dim MISSING_ALIGNMENT As Short ' Missing two bytes due to bad alignment in the API declares (thanks Microsoft!)
		Dim nSizeMin As Integer ' Specifies the minimum point size a user can select.
		Dim nSizeMax As Integer ' specifies the maximum point size a user can select.
	End Structure
	
	Public Structure RECT ' Holds the coordinates of a rectangle.
		''' <summary>
		''' Field order left, top, right, bottom must match the Win32 RECT that GetWindowRect fills.
		''' </summary>
		Dim Left As Integer ' specifies the x-coordinate of the upper-left corner of the rectangle.
		Dim Top As Integer ' specifies the y-coordinate of the upper-left corner of the rectangle.
		Dim Right As Integer ' specifies the x-coordinate of the lower-right corner of the rectangle.
		Dim Bottom As Integer ' specifies the y-coordinate of the lower-right corner of the rectangle.
	End Structure
	
	' Windows function call to allow subclassing or hooks.
	Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef lParam As String) As Integer
	
	'Get/sets the names of the files selected by user, and sets up the preview and hook processing.
	Public Declare Function GetOpenFileName Lib "comdlg32.dll" Alias "GetOpenFileNameA" (ByRef pOpenfilename As OPENFILENAME) As Integer
	
	'Creates a common dialog box that finds a file.
	Public Declare Function GetSaveFileName Lib "comdlg32.dll" Alias "GetSaveFileNameA" (ByRef pOpenfilename As OPENFILENAME) As Integer
	
	'Creates a common dialog box for selecting font characteristics.
	Public Declare Function CHOOSEFONT_Renamed Lib "comdlg32.dll" Alias "ChooseFontA" (ByRef pChoosefont As CHOOSEFONT) As Integer
	
	'Displays the Open Common dialog with a Preview display box.
	Public Declare Function GetOpenFileNamePreview Lib "msvfw32.dll" Alias "GetOpenFileNamePreviewA" (ByRef pOpenfilename As OPENFILENAME) As Integer
	
	'Displays the Save Common dialog with a Preview display box.
	Public Declare Function GetSaveFileNamePreview Lib "msvfw32.dll" Alias "GetSaveFileNamePreviewA" (ByRef pOpenfilename As OPENFILENAME) As Integer
	
	' Retrieves the dimensions of the bounding rectangle of the specified window. The dimensions are given in screen coordinates that are
	' relative to the upper-left corner of the screen.
	Public Declare Function GetWindowRect Lib "user32" (ByVal hWnd As Integer, ByRef lpRect As RECT) As Integer
	
	' Retrieves the handle of a child window's parent window.
	Public Declare Function GetParent Lib "user32" (ByVal hWnd As Integer) As Integer
	
	' Changes the position and dimensions of the specified window.
	Public Declare Function MoveWindow Lib "user32" (ByVal hWnd As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Integer) As Integer
	
	' Returns a handle of the desktop window.
	Public Declare Function GetDesktopWindow Lib "user32" () As Integer
	
	' The GetDC function retrieves a handle to a display device context (DC) for the client area of a specified window or
	' for the entire screen. Use the returned handle in subsequent GDI functions to draw in the DC.
	Public Declare Function GetDC Lib "user32" (ByVal hWnd As Integer) As Integer
	
	' The ReleaseDC function releases a device context that GetDC retrieved.
	Public Declare Function ReleaseDC Lib "user32" (ByVal hWnd As Integer, ByVal hdc As Integer) As Integer
	
	' The GetDeviceCaps function retrieves device-specific information about a specified device.
	Public Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer
	
	' Get dialog window position
	Private m_dlgPosition As Short
	' Hide OK button from dialog
	Private m_dlgHideOK As Short
	Private m_OKCaption As String
	Private m_CancelCaption As String
	Private m_LookInCaption As String
	Private m_FileNameCaption As String
	Private m_FileOfTypeCaption As String
	Private m_DialogPositionTop As Integer
	Private m_DialogPositionLeft As Integer
	
	''' <summary>
	''' Read only by OFNHookProc when it handles WM_INITDIALOG: 0 means no move, 1 means centre, 2
	''' means use the explicit coordinates.
	''' </summary>
	Public WriteOnly Property DialogInitPosition() As Short
		Set(ByVal Value As Short)
			
			m_dlgPosition = Value
			
		End Set
	End Property
	
	Public WriteOnly Property DialogHideOK() As Boolean
		Set(ByVal Value As Boolean)
			
			' Under Option Strict Off, True is stored in the Short field as -1. The hook compares
			' the field back against True, so the round trip still holds.
			m_dlgHideOK = Value
			
		End Set
	End Property
	
	Public WriteOnly Property SetOKCaption() As String
		Set(ByVal Value As String)
			m_OKCaption = Value
		End Set
	End Property
	
	Public WriteOnly Property SetCancelCaption() As String
		Set(ByVal Value As String)
			m_CancelCaption = Value
		End Set
	End Property
	
	Public WriteOnly Property SetLookInCaption() As String
		Set(ByVal Value As String)
			m_LookInCaption = Value
		End Set
	End Property
	
	Public WriteOnly Property SetFileNameCaption() As String
		Set(ByVal Value As String)
			m_FileNameCaption = Value
		End Set
	End Property
	
	Public WriteOnly Property SetFileOfTypeCaption() As String
		Set(ByVal Value As String)
			m_FileOfTypeCaption = Value
		End Set
	End Property
	
	''' <summary>
	''' Screen coordinates in pixels. Used only when DialogInitPosition is 2.
	''' </summary>
	Public WriteOnly Property SetDialogPositionTop() As Integer
		Set(ByVal Value As Integer)
			m_DialogPositionTop = Value
		End Set
	End Property
	
	Public WriteOnly Property SetDialogPositionLeft() As Integer
		Set(ByVal Value As Integer)
			m_DialogPositionLeft = Value
		End Set
	End Property
	
	Private Const WM_USER As Short = &H400s
	Private Const CDN_FIRST As Integer = (0 - 601)
	''' <summary>
	''' CDM_FIRST is &amp;H400 + 100 = 1124, which makes CDM_SETCONTROLTEXT 1128 and CDM_HIDECONTROL
	''' 1129.
	''' </summary>
	Private Const CDM_FIRST As Integer = (WM_USER + 100)
	Private Const CDM_SETCONTROLTEXT As Integer = (CDM_FIRST + 4)
	Private Const CDM_HIDECONTROL As Integer = (CDM_FIRST + 5)
	Private Const IDOK As Integer = 1
	Private Const IDCANCEL As Integer = 2
	''' <summary>
	''' Control IDs of the dialog's Look in, File name and Files of type labels, which are the
	''' targets of CDM_SETCONTROLTEXT.
	''' </summary>
	Private Const IDFILEOFTYPETEXT As Integer = 1089
	Private Const IDFILENAMETEXT As Integer = 1090
	Private Const IDLOOKINTEXT As Integer = 1091
	''' <summary>
	''' Index values passed to GetDeviceCaps.
	''' </summary>
	Private Const HORZRES As Short = 8
	Private Const VERTRES As Short = 10
	Private Const BITSPIXEL As Short = 12
	Private Const LOGPIXELSX As Short = 88
	Private Const LOGPIXELSY As Short = 90
	Public Const WM_INITDIALOG As Short = &H110s
	Public Const SW_SHOWNORMAL As Short = 1
	
	' ********************* Makes call to the common dialog API used to get/set file names *********************
	Public Function ShowOpenFileDlg(ByRef lnghWnd As Integer, ByRef strFilter As String, ByRef strDefDir As String, Optional ByRef strFileName As String = "", Optional ByRef strDialogTitle As String = "", Optional ByRef blHook As Boolean = False, Optional ByRef blPreview As Boolean = False) As String
		Dim ofn As OPENFILENAME
		ofn = New OPENFILENAME
		' The dialog reads nStructSize to tell which version of the structure it was given.
		ofn.nStructSize = Len(ofn)
		ofn.hwndOwner = lnghWnd ' hWnd of the owner window
		ofn.sFilter = strFilter
		' The filter index is 1-based, so 1 selects the first description/pattern pair in sFilter.
		ofn.nFilterIndex = 1
		If strFileName = "" Then
			ofn.sFile = New String(Chr(0), 256) ' A long string for the return path/file name
		Else
			' Pads the given name with nulls so the dialog has room to write the chosen path back
			' into the same buffer.
			ofn.sFile = strFileName & New String(Chr(0), 256 - Len(strFileName))
		End If
		' The dialog writes at most this many characters into sFile, so the value must not exceed
		' the buffer length set above.
		ofn.nMaxFile = 256 ' Set this value to the max length or processes will overwrite other memory
		' The dialog appends this extension when the user types a name without one.
		ofn.sDefFileExt = "sys" & Chr(0) & Chr(0)
		ofn.sFileTitle = New String(Chr(0), 256) ' A long string for the return path.   File length only
		ofn.nMaxTitle = 256 ' Set this value to the max length
		ofn.sInitialDir = strDefDir & Chr(0) & Chr(0)
		If strDialogTitle <> "" Then ofn.sDialogTitle = strDialogTitle
		
		' Bitwise AND flags to specify any other dialog conditions.
		
		If blPreview = True Then
			'If Win 2000 or XP use the preview flag
			ofn.flags = OFS_FILE_OPEN_FLAGS
			If GetOpenFileNamePreview(ofn) = 0 Then
				ShowOpenFileDlg = "" ' Return a null string to indicate no file selected
			Else
				' Cuts the path at its first null. At least one null must remain in the buffer,
				' because with none InStr returns 0 and Left receives -1, which raises an error.
				ShowOpenFileDlg = Left(ofn.sFile, InStr(ofn.sFile, Chr(0)) - 1) ' Return the selected Path-FileNAme
			End If
		Else
			If Not blHook Then
				ofn.flags = OFS_FILE_OPEN_FLAGS
			Else
				ofn.flags = OFS_FILE_OPEN_FLAGS Or OFN_ENABLEHOOK
				ofn.fnHook = FARPROC(Marshal.GetFunctionPointerForDelegate(m_HookProc).ToInt32())
			End If
			
			' Make the call that calls back and retrieves the filename(s)
			If GetOpenFileName(ofn) = 0 Then
				' GetOpenFileName returns 0 both when the user cancels and when the call fails, so
				' the two cases cannot be told apart here.
				ShowOpenFileDlg = "" ' Return a null string to indicate no file selected
			Else
				' Code is to show multiple selections
				ShowOpenFileDlg = GetMultiSelectFileName(ofn)
			End If
		End If
		
	End Function
	
	Private Function GetMultiSelectFileName(ByRef OFN As OPENFILENAME) As String
		Dim i As Integer ' Extract the selected filenames from the OFN structure.
		Dim strFileRoot As String
		Dim lOffset As Integer
		Dim strPath As String
		' A non-empty title is taken to mean a single file was chosen. A leading null in the title
		' is taken to mean several names follow the directory in sFile.
		If Left(OFN.sFileTitle, 1) <> Chr(0) Then
			GetMultiSelectFileName = Left(OFN.sFile, InStr(OFN.sFile, Chr(0)) - 1) ' Only 1 file name returned so
			Exit Function ' exit
		End If
		strFileRoot = Left(OFN.sFile, OFN.nFileOffset - 1) ' 1 is to remove the trailing null byte
		lOffset = OFN.nFileOffset + 1 ' Get the file offset to the first selected file name (nFileOffset counts from 0)
		strPath = ""
		Do 
			' InStr is 1-based and returns the position of the null that ends the current name.
			i = InStr(lOffset, OFN.sFile, Chr(0))
			strPath = strPath & strFileRoot & "\" & Mid(OFN.sFile, lOffset, i - lOffset)
			' The list of names ends with two nulls in a row, so a null straight after the
			' terminator means this was the last name.
			If Mid(OFN.sFile, i + 1, 1) = Chr(0) Then Exit Do ' Exit do if next char is null, this is the last file name
			' "/" separates the entries because it cannot occur in a Windows file name, so callers
			' can split the result on it.
			strPath = strPath & "/"
			lOffset = i + 1
		Loop 
		GetMultiSelectFileName = strPath
	End Function
	
	' ********************* Makes call to the common dialog API used to get/set file names *********************
	Public Function ShowSaveFileDlg(ByRef lnghWnd As Integer, ByRef strFilter As String, ByRef strDefDir As String, Optional ByRef strFileName As String = "", Optional ByRef strDialogTitle As String = "", Optional ByRef blHook As Boolean = False, Optional ByRef blPreview As Boolean = False) As String
		Dim ofn As OPENFILENAME
		ofn = New OPENFILENAME
		ofn.nStructSize = Len(ofn)
		ofn.hwndOwner = lnghWnd ' hWnd of the owner window
		ofn.sFilter = strFilter
		ofn.nFilterIndex = 1
		If strFileName = "" Then
			ofn.sFile = New String(Chr(0), 256) ' A long string for the return path/file name
		Else
			ofn.sFile = strFileName & New String(Chr(0), 256 - Len(strFileName))
		End If
		ofn.nMaxFile = 256 ' Set this value to the max length or processes will overwrite other memory
		ofn.sDefFileExt = "bmp" & Chr(0) & Chr(0)
		ofn.sFileTitle = New String(Chr(0), 256) ' A long string for the return path.   File length only
		ofn.nMaxTitle = 256 ' Set this value to the max length
		ofn.sInitialDir = strDefDir & Chr(0) & Chr(0)
		If strDialogTitle <> "" Then ofn.sDialogTitle = strDialogTitle
		' Bitwise AND flags to specify any other dialog conditions.
		
		If blPreview = True Then
			'If Win 2000 or XP use the preview flag
			ofn.flags = OFS_FILE_SAVE_FLAGS
			If GetSaveFileNamePreview(ofn) = 0 Then
				ShowSaveFileDlg = "" ' Return a null string to indicate no file selected
			Else
				ShowSaveFileDlg = Left(ofn.sFile, InStr(ofn.sFile, Chr(0)) - 1) ' Return the selected Path-FileNAme
			End If
		Else
			If Not blHook Then
				ofn.flags = OFS_FILE_SAVE_FLAGS
			Else
				ofn.flags = OFS_FILE_SAVE_FLAGS Or OFN_ENABLEHOOK
				ofn.fnHook = FARPROC(Marshal.GetFunctionPointerForDelegate(m_HookProc).ToInt32())
			End If
			
			' Make the call that calls back and retrieves the filename(s)
			If GetSaveFileName(ofn) = 0 Then
				ShowSaveFileDlg = "" ' Return a null string to indicate no file selected
			Else
				ShowSaveFileDlg = Left(ofn.sFile, InStr(ofn.sFile, Chr(0)) - 1)
			End If
		End If
		
	End Function
	
	' The hook as a delegate, held here so it lives as long as a dialog may call it.
	Private Delegate Function OFNHookProcDelegate(ByVal hWnd As Integer, ByVal uMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
	Private m_HookProc As OFNHookProcDelegate = AddressOf OFNHookProc
	
	Private Function FARPROC(ByRef pfn As Integer) As Integer
		FARPROC = pfn
	End Function
	
	Public Function OFNHookProc(ByVal hWnd As Integer, ByVal uMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
		Dim deltaH, deltaW, wdc As Integer
		Dim horznum, vernum, xpos, ypos As Integer
		Dim dlgWinRect As RECT
		Dim hwndFather As Integer
		Select Case uMsg
			
			'   Centering and moving the dialog box
			Case WM_INITDIALOG
				' For an Explorer-style dialog the hook receives a child window, and the visible
				' dialog is its parent. All moves and control messages therefore go to the parent
				' handle.
				hwndFather = GetParent(hWnd)
				' RECT is a structure that takes x and y coordinates
				' the function GetWindowRect returns the dialog box width and height
				' in the structure and tags it to the handle of the dialog (hwndFather)
				If hwndFather <> 0 Then
					GetWindowRect(hwndFather, dlgWinRect)
					
					' 0 leaves the dialog where Windows puts it, 1 centres it on the screen, and 2
					' uses SetDialogPositionLeft and SetDialogPositionTop. Any other value leaves
					' the position unchanged.
					Select Case m_dlgPosition
						Case 0
							OFNHookProc = 0
						Case 1 ' center the save dialog box
							' calculate the upper left corner of winSaveDialogBox based
							' only on the difference between the size of the
							' dialog and the size of the screen
							deltaW = dlgWinRect.Right - dlgWinRect.Left
							deltaH = dlgWinRect.Bottom - dlgWinRect.Top
							wdc = GetDC(GetDesktopWindow())
							
							' HORZRES and VERTRES return the screen width and height in pixels.
							horznum = GetDeviceCaps(wdc, HORZRES)
							vernum = GetDeviceCaps(wdc, VERTRES)
							ReleaseDC(GetDesktopWindow(), wdc)
							
							' For example, a 1920 x 1080 screen and a 600 x 400 dialog give xpos
							' (1920 - 600) \ 2 = 660 and ypos (1080 - 400) \ 2 = 340.
							xpos = (horznum - deltaW) \ 2 ' Get the upper left hand corner
							ypos = (vernum - deltaH) \ 2
							' move the file dialog box to centered the position
							MoveWindow(hwndFather, xpos, ypos, deltaW, deltaH, True)
							OFNHookProc = 1 ' Required to inform the system not to call the system to
							' initialize the position
						Case 2 ' Set to a specified value. Values must be set for the
							deltaW = dlgWinRect.Right - dlgWinRect.Left
							deltaH = dlgWinRect.Bottom - dlgWinRect.Top
							' Position
							xpos = m_DialogPositionLeft
							ypos = m_DialogPositionTop
							MoveWindow(hwndFather, xpos, ypos, deltaW, deltaH, True)
							OFNHookProc = 1
					End Select
					' Hiding the OK button is applied on every position mode, including 0.
					If m_dlgHideOK = True Then SendMessage(hwndFather, CDM_HIDECONTROL, IDOK, 0)
					' A caption is sent only when it is non-empty. An unset caption is Nothing,
					' for which Len returns 0, so that label keeps the dialog's own text.
					If Len(m_OKCaption) > 0 Then SendMessage(hwndFather, CDM_SETCONTROLTEXT, IDOK, m_OKCaption)
					If Len(m_CancelCaption) > 0 Then SendMessage(hwndFather, CDM_SETCONTROLTEXT, IDCANCEL, m_CancelCaption)
					If Len(m_LookInCaption) > 0 Then SendMessage(hwndFather, CDM_SETCONTROLTEXT, IDLOOKINTEXT, m_LookInCaption)
					If Len(m_FileNameCaption) > 0 Then SendMessage(hwndFather, CDM_SETCONTROLTEXT, IDFILENAMETEXT, m_FileNameCaption)
					If Len(m_FileOfTypeCaption) > 0 Then SendMessage(hwndFather, CDM_SETCONTROLTEXT, IDFILEOFTYPETEXT, m_FileOfTypeCaption)
				End If
			' Every other message returns 0, so the dialog's default handling carries on.
			Case Else
		End Select
	End Function
End Module
