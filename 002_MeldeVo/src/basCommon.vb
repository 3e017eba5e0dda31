Option Strict Off
Option Explicit On
Imports Microsoft.Win32

Module basCommon
    '---------------------------------------------------------------------
    '  User Interface Texts
    '---------------------------------------------------------------------
    Public Const gstrSEP_DIR As String = "\"
    Public Const gstrAT As String = "@"
    Public Const gstrSEP_DRIVE As String = ":"
    Public Const gstrSEP_DIRALT As String = "/"
    Public Const gstrSEP_EXT As String = "."
    Public Const gstrSEP_URLDIR As String = "/"
    Public Const gstrCOLON As String = ":"
    Public Const gstrSwitchPrefix2 As String = "/"
    Public Const gstrCOMMA As String = ","
    Public Const gstrDECIMAL As String = "."
    ''' <summary>
    ''' Holds a single double-quote character. strUnQuoteString compares both ends of a string with
    ''' it.
    ''' </summary>
    Public Const gstrQUOTE As String = """"
    Public Const gstrASSIGN As String = "="

    '-----------------------------------------------------------
    '     strings used in IDeaJouen.INF
    '-----------------------------------------------------------
    Public Const gstrINI_PROTOCOL As String = "Protocol"
    Public Const gstrDCOM As String = "DCOM"


    '---------------------------------------------------------------------
    '  Miscellaneous Constants
    '---------------------------------------------------------------------
    Public Const gintMAX_SIZE As Short = 255

    ''' <summary>
    ''' Matches the Windows MAX_PATH limit of 260 characters, which includes the terminating null.
    ''' </summary>
    Public Const gintMAX_PATH_LEN As Short = 260

    ''' <summary>
    ''' Values 2 to 5 match the drive types returned by the Windows GetDriveType function.
    ''' </summary>
    Public Const intDRIVE_REMOVABLE As Short = 2 'drive letters

    Public Const intDRIVE_FIXED As Short = 3 'drive letters

    Public Const intDRIVE_REMOTE As Short = 4 'drive letters

    Public Const intDRIVE_CDROM As Short = 5 'drive letters

    ''' <summary>
    ''' Equals Short.MaxValue, the largest value a Short can hold.
    ''' </summary>
    Public Const gintNOVERINFO As Short = 32767

    '----------------------------------------------------
    '   AUSI ACM setup default file list
    '----------------------------------------------------
    Public Const gstrFILE_SETUP As String = "SETUP.LST"

    '---------------------------------------------------------------------
    '     MISC
    '---------------------------------------------------------------------
    Public Const mstrPRIVATEFILE As String = Nothing
    Public Const mstrSHAREDFILE As String = "$(Shared)"

    '----------------------------------------------------
    '   SETUP STRINGS
    '----------------------------------------------------
    Public Const gstrINI_FILES As String = "Setup1 Files"
    Public Const gstrINI_SETUP As String = "Setup"

    'COLOR設定
    Public Const gstrINI_COLOR As String = "Color"

    Public Const gstrINI_BOOT As String = "Bootstrap"
    Public Const gstrINI_APPNAME As String = "Title"
    Public Const gstrINI_CABS As String = "Cabs"
    Public Const gstrINI_APPDIR As String = "DefaultDir"
    Public Const gstrINI_APPEXE As String = "AppExe"
    Public Const gstrINI_APPPATH As String = "AppPath"
    Public Const gstrINI_FORCEUSEDEFDEST As String = "ForceUseDefDir"
    Public Const gstrINI_CABNAME As String = "CabFile"
    Public Const gsPRIVATE As String = "PrivateGroup" '   [PrivateGroup] section in an internal control

    '----------------------------------------------------
    '   File extensions
    '----------------------------------------------------

    Public Const gstrEXT_DEP As String = "DEP"

    '----------------------------------------------------
    '   DEST DIRS
    '----------------------------------------------------
    ' These special values used throughout the code
    ' and in the layout.inf
    Public Const gstrAPPDEST As String = "$(AppPath)"
    ' Programfiles and Common are only used for copying Shared shared files
    ' they should not be used for the startmenu or shared desktop objects.
    ' those areas are handled differently and should be the same for all users
    ' with the exception of shortcuts with targets off of program files.
    Public Const gstrWINDEST As String = "$(WinPath)"
    Public Const gstrFONTDEST As String = "$(Font)"
    Public Const gstrWINSYSDEST As String = "$(WinSysPath)"
    Public Const gstrWINSYSDESTSYSFILE As String = "$(WinSysPathSysFile)"
    Public Const gstrPROGRAMFILES As String = "$(ProgramFiles)"
    Public Const gstrCOMMONFILES As String = "$(CommonFiles)"
    Public Const gstrCOMMONFILESSYS As String = "$(CommonFilesSys)"
    Public Const gstrDAODEST As String = "$(MSDAOPath)"
    Public Const gsZERO As String = "0"

    '----------------------------------------------------
    '   Determine if Message Box (error) or status Text
    '----------------------------------------------------
    Public Const MSGERR_ERROR As Short = 1
    Public Const MSGERR_WARNING As Short = 2

    '---------------------------------------------------------
    ' Process creation flag
    '------------------------------------------------------------------
    Public Const NORMAL_PRIORITY_CLASS As Integer = &H20

    '------------------------------------------------------------------
    '  API Return Codes
    '------------------------------------------------------------------
    Public Const INFINITE As Integer = &HFFFFFFFF

    Public Const STATUS_WAIT_0 As Integer = &H0

    Public Const WAIT_OBJECT_0 As Integer = STATUS_WAIT_0

    '------------------------------------------------------------------
    '  Constants used for determining user locale -- used to determine
    '  if running code page version of windows, and if so, which code
    '  page. (Needed for FE Setups.)
    '------------------------------------------------------------------
    Public Const LOCALE_FONTSIGNATURE As Integer = &H58   ' font signature

    Public Const TCI_SRCFONTSIG As Short = 3

    ''' <summary>
    ''' LANG_ and SUBLANG_ values are Windows primary and sub-language identifiers.
    ''' </summary>
    Public Const LANG_CHINESE As Integer = &H4

    Public Const SUBLANG_CHINESE_TRADITIONAL As Integer = &H1

    Public Const SUBLANG_CHINESE_SIMPLIFIED As Integer = &H2

    ''' <summary>
    ''' Values 128, 129, 134 and 136 are the Windows GDI character sets for Shift-JIS, Hangeul,
    ''' simplified Chinese (GB2312) and Big5.
    ''' </summary>
    Public Const CHARSET_CHINESESIMPLIFIED As Short = 134

    Public Const CHARSET_CHINESEBIG5 As Short = 136

    Public Const LANG_JAPANESE As Integer = &H11

    Public Const CHARSET_SHIFTJIS As Short = 128

    Public Const LANG_KOREAN As Integer = &H12

    Public Const SUBLANG_KOREAN As Integer = &H1

    Public Const SUBLANG_KOREAN_JOHAB As Integer = &H2

    Public Const CHARSET_HANGEUL As Short = 129

    '---------------------------------------------------------------------
    '  Global Variables
    '---------------------------------------------------------------------

    Public gfSilent As Boolean

    Public gstrSilentLog As String

    Public gfNoUserInput As Boolean
    Private msFont As String
    Private mnFont As Short '   font number passed into subroutine
    Private mnCharset As Short '  charset for the Font
    ' WinGroups to be used in user profile to setup.sht mapping
    Public Const gsSTARTMENUKEY As String = "$(Start Menu)" '   Key for group items in Layout.inf
    Public Const gsPROGMENUKEY As String = "$(Programs)" ' For moving groups around

    ' Set this to make group defaulting to the root of the start menu rather than
    ' Uder "Programs"  group.
    Public Const gsPARENT As String = "Parent" '  change when the machine is NT4.0.

    '  The following is to check if the DAO in the system is the right version
    Public gfMDag As Boolean
    Public Const gstrFILE_MDAG As String = "mdac_typ.exe"
    ''' <summary>
    ''' Starts with a space so it can be appended directly after gstrFILE_MDAG. The doubled quotes
    ''' in the literal become quote characters around the inner setup command.
    ''' </summary>
    Public Const gstrFILE_MDAGARGS As String = " /q:a /c:""setup.exe /QN1"""
    Public gstrMDagInstallPath As String
    '---------------------------------------------------------------------
    '  Mouse Pointers
    '---------------------------------------------------------------------
    Public gintMOUSE_HOURGLASS As System.Windows.Forms.Cursor = System.Windows.Forms.Cursors.WaitCursor
    Public gintMOUSE_DEFAULT As System.Windows.Forms.Cursor = System.Windows.Forms.Cursors.Default

    '---------------------------------------------------------------------
    '  GetWinPlatform
    '
    '  This function returns the major version of the OS.
    '---------------------------------------------------------------------
    Public Function GetWinPlatform() As Integer
        ' Only the major number of Environment.OSVersion is returned. The minor number and the
        ' platform are not looked at.
        Dim os As OperatingSystem = System.Environment.OSVersion

        Return os.Version.Major

    End Function

    '---------------------------------------------------------------------
    '   Determine is the given file exists
    '
    '---------------------------------------------------------------------
    Public Function FileExists(ByVal strPathName As String) As Boolean
        Dim nFileNum As Short

        On Error Resume Next

        ' The path may arrive quoted, so the quotes and surrounding spaces are removed before the
        ' open.
        strPathName = strUnQuoteString(strPathName)

        ' A trailing backslash is removed so the open is tried on the name itself.
        If Right(strPathName, 1) = gstrSEP_DIR Then
            strPathName = Left(strPathName, Len(strPathName) - 1)
        End If

        ' FreeFile gives a file number that is not currently in use.
        nFileNum = FreeFile()
        'typical error handling pattern; assume it exists, but subroutine in
        'child might set this to false if it doesn't.  pre-initialize to false
        FileExists = True
        'open the file and see if it is there.
        FileOpen(nFileNum, strPathName, OpenMode.Input)
        'look at err object, should be zero if the file was opened.
        FileExists = (Err.Number = 0)
        ' The result is taken from Err before this close, so an error raised by closing cannot
        ' change it. Any failure to open for input, not only a missing file, gives False.
        FileClose(nFileNum)
        ' Clearing Err keeps the error from a failed open from reaching the caller.
        Err.Clear()

        Exit Function

    End Function
    '---------------------------------------------------------------------
    '  IsWindowsNT
    '
    '  We use this in places where a different behavior for
    '  Windows/95 vs. Windows NT is desired.
    '---------------------------------------------------------------------
    Public Function IsWindowsNT() As Boolean
        ' True when the platform reported by Environment.OSVersion is the NT family, whatever the
        ' major version.
        IsWindowsNT = (System.Environment.OSVersion.Platform = System.PlatformID.Win32NT)
    End Function
    '---------------------------------------------------------------------
    '  SetMousePtr
    '
    '   Changes the mouse ptr.  When setting the ptr to gintMOUSE_HOURGLASS
    '   this function keeps track of the number of times it has been called.
    '   When set to default, the function checks the number of times the ptr
    '   was set to gintMOUSE_HOURGLASS, and only if this ends up being zero,
    '   will the ptr be set back to gintMOUSE_DEFAULT.  This feature makes it possible
    '   for different parts of the code to request gintMOUSE_HOURGLASS ptrs without
    '   inadvertantly setting back to default while another part of the app
    '   is still running.
    '---------------------------------------------------------------------
    Public Sub SetMousePtr(ByRef intMousePtr As System.Windows.Forms.Cursor)
        ' Static keeps the hourglass count across calls for the whole program. Example: two
        ' WaitCursor calls followed by one Default call leave the count at 1, so the hourglass
        ' stays.
        Static intHourglassCount As Short

        Select Case intMousePtr
            Case System.Windows.Forms.Cursors.WaitCursor
                intHourglassCount += 1
            Case System.Windows.Forms.Cursors.Default
                intHourglassCount -= 1

                ' The count never drops below zero. Extra Default calls therefore cannot build up
                ' a deficit that would cancel a later WaitCursor.
                If intHourglassCount < 0 Then
                    intHourglassCount = 0
                End If
            Case Else
                ' Any other cursor is shown at once without changing the count. The next
                ' WaitCursor or Default call replaces it.
                System.Windows.Forms.Cursor.Current = intMousePtr

                Exit Sub

        End Select

        If intHourglassCount > 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If

    End Sub
    '
    '---------------------------------------------------------------------
    '   This function should be used to remove leading and trailing
    '   quotes from quoted strings.
    '---------------------------------------------------------------------
    Public Function strUnQuoteString(ByVal strQuotedString As String) As Object

        ' Trim runs first, so spaces outside the quotes are removed but spaces inside them are
        ' kept: ' "a b " ' becomes 'a b '.
        strQuotedString = Trim(strQuotedString)

        ' Only one pair of quotes is removed, and only when the string both starts and ends with a
        ' quote. A string with just a leading quote is returned unchanged.
        If Mid(strQuotedString, 1, 1) = gstrQUOTE Then
            If Right(strQuotedString, 1) = gstrQUOTE Then
                strQuotedString = Mid(strQuotedString, 2, Len(strQuotedString) - 2)
            End If
        End If

        strUnQuoteString = strQuotedString

    End Function

End Module
