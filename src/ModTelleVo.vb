Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text

Module ModTelleVo

    Public Const ImaginaryBorderSize As Integer = 5
    Public Const HTLEFT As Integer = 10
    Public Const HTRIGHT As Integer = 11
    Public Const HTTOP As Integer = 12
    Public Const HTTOPLEFT As Integer = 13
    Public Const HTTOPRIGHT As Integer = 14
    Public Const HTBOTTOM As Integer = 15
    Public Const HTBOTTOMLEFT As Integer = 16
    Public Const HTBOTTOMRIGHT As Integer = 17

#Region "Token encryption"
    'Keys used for simple encryption for the access and refresh tokens.
    Public MasterPassPhrase As String = "MASTER_PASSPHRASE_PLACEHOLDER"
    Public MyPassPhrase As String = "MY_PASSPHRASE_PLACEHOLDER"

    Public Function EncryptString(ByVal Message As String, ByVal PassPhrase As String) As String
        Dim Result() As Byte
        Dim UTF8 As System.Text.UTF8Encoding = New System.Text.UTF8Encoding()

        'hash the passphrase
        Dim HashProvider As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
        Dim TDESKey() As Byte = HashProvider.ComputeHash(UTF8.GetBytes(PassPhrase))

        Dim TDESAlgorithm As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider()
        TDESAlgorithm.Key = TDESKey
        TDESAlgorithm.Mode = CipherMode.ECB
        TDESAlgorithm.Padding = PaddingMode.PKCS7

        Dim DataToEncrypt() As Byte = UTF8.GetBytes(Message)

        Try
            Dim Encryptor As ICryptoTransform = TDESAlgorithm.CreateEncryptor
            Result = Encryptor.TransformFinalBlock(DataToEncrypt, 0, DataToEncrypt.Length)
        Catch ex As Exception
            Array.Clear(Result, 0, Result.Length)
        Finally
            TDESAlgorithm.Clear()
            HashProvider.Clear()
        End Try

        Return Convert.ToBase64String(Result)
    End Function

    Public Function DecryptString(ByVal Message As String, ByVal PassPhrase As String) As String
        Dim Result() As Byte
        Dim UTF8 As System.Text.UTF8Encoding = New System.Text.UTF8Encoding()

        'hash the passphrase
        Dim HashProvider As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
        Dim TDESKey() As Byte = HashProvider.ComputeHash(UTF8.GetBytes(PassPhrase))

        Dim TDESAlgorithm As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider()
        TDESAlgorithm.Key = TDESKey
        TDESAlgorithm.Mode = CipherMode.ECB
        TDESAlgorithm.Padding = PaddingMode.PKCS7

        Try
            Dim DataToDecrypt() As Byte = Convert.FromBase64String(Message)
            Dim Decryptor As ICryptoTransform = TDESAlgorithm.CreateDecryptor()
            Result = Decryptor.TransformFinalBlock(DataToDecrypt, 0, DataToDecrypt.Length)
        Catch ex As Exception
            If Result IsNot Nothing Then Array.Clear(Result, 0, Result.Length)
        Finally
            TDESAlgorithm.Clear()
            HashProvider.Clear()
        End Try

        If Result IsNot Nothing Then Return UTF8.GetString(Result) Else Return ""
    End Function
#End Region

    Private Declare Function SHGetKnownFolderPath Lib "shell32.dll" (<MarshalAs(UnmanagedType.LPStruct)> ByVal rfid As _
 Guid, _
ByVal dwFlags As UInt32, _
ByVal hToken As IntPtr, _
ByRef pszPath As IntPtr) As Integer

    Public Function GetDownloadsFolder() As String
        ' The known folder GUID for the Downloads folder
        Dim folderGuid As Guid = New Guid("{374DE290-123F-4565-9164-39C4925E467B}")

        ' Call the API function to get the folder path
        Dim pathPtr As IntPtr
        Dim result As Integer = SHGetKnownFolderPath(folderGuid, 0, CType(0, IntPtr), pathPtr)

        ' Check if the function call was successful
        If result = 0 Then
            ' Convert the returned pointer to a string
            Dim path As String = Marshal.PtrToStringUni(pathPtr)

            ' Free the memory allocated for the pointer
            Marshal.FreeCoTaskMem(pathPtr)

            Return path
        End If

        ' Failed to get the folder path
        Return ""
    End Function

    ''' <summary>
    ''' Routine that can be called by a form that will keep the position of a form on the screen.
    ''' 
    ''' IE, if the last position still intersects an available screen, the form is
    ''' restored to it; otherwise the form is left where it is.
    ''' </summary>
    ''' <param name="ThisForm">The form to set the last position on</param>
    ''' <param name="ThisRect">The last form's DeskTop rectangle to be tested against the actual screen being used.</param>
    ''' <param name="ThisSize">The last size of the form</param>
    ''' <param name="ThisWindowState">The last window state of the form</param>
    ''' <remarks></remarks>
    Public Sub LoadWindowPosition(ByVal ThisForm As Form, ByVal ThisRect As Rectangle, ByVal ThisSize As Size, Optional ByVal ThisWindowState As FormWindowState = FormWindowState.Normal)
        Dim intersectFlag As Boolean = False

        ' will store the first screen that intersects
        Dim pri As Screen = Nothing

        If ThisSize.Width = 0 Or ThisSize.Height = 0 Then
            ThisSize = ThisForm.Size
            ThisRect = ThisForm.DesktopBounds
            ThisWindowState = ThisForm.WindowState
        End If

        ' loop through every screen
        For Each scrn As Screen In Screen.AllScreens

            ' if a screen that intersects with the form's rectangle
            '   is found, set the intersectFlag to true
            If scrn.WorkingArea.IntersectsWith(ThisRect) Then
                intersectFlag = True

                If pri Is Nothing Then
                    pri = scrn

                End If

            End If
        Next

        If Not intersectFlag Then
            Exit Sub
        Else

            ' --- SCENARIO #1: If at least one screen intersects
            '   with the form's rectangle - i.e. the user's screen resolution
            '   hasn't changed while the app is closed ---

            If intersectFlag Then
                ThisForm.StartPosition = FormStartPosition.Manual ' reset your start position

                Dim screenSize As Size = pri.WorkingArea.Size

                ' Setup so the window cannot be resized bigger than our old screen area.
                ' this helps with some bugs in Windows that let users move the Form's position
                ' away from the last screen
                ThisForm.MaximumSize = screenSize

                ' move the form, set the size
                ThisForm.DesktopBounds = ThisRect
                ThisForm.Size = ThisSize
                ThisForm.WindowState = ThisWindowState

                Exit Sub
            End If
        End If

    End Sub

#Region "Thick edge for any form"
    'Build this into every form for the global thicker form size profile.

#Region "Resize+Move Form Regions"

    ''' <summary>
    ''' Sets the top border region for resizing the form
    ''' </summary>
    ''' <param name="ThisForm">The form to set the top border region for</param>
    ''' <returns>The rectangle for the top border</returns>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Function TopForm(ByVal ThisForm As Form) As Rectangle
        ' holds the result
        Dim ret As Rectangle

        ' initialize it for the top of the form
        ret = New Rectangle(0, 0, ThisForm.Width, ImaginaryBorderSize)

        ' return it
        Return ret

    End Function

    ''' <summary>
    ''' Sets the left border region for resizing the form
    ''' </summary>
    ''' <param name="ThisForm">The form to set the left border region for</param>
    ''' <returns>The rectangle for the left border</returns>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Function LeftForm(ByVal ThisForm As Form) As Rectangle
        ' holds the result
        Dim ret As Rectangle

        ' initialize it for the left of the form
        ret = New Rectangle(0, 0, ImaginaryBorderSize, ThisForm.Height)

        ' return it
        Return ret

    End Function

    ''' <summary>
    ''' Sets the bottom border region for resizing the form
    ''' </summary>
    ''' <param name="ThisForm">The form to set the bottom border region for</param>
    ''' <returns>The rectangle for the bottom border</returns>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Function BottomForm(ByVal ThisForm As Form) As Rectangle
        ' holds the result
        Dim ret As Rectangle

        ' initalize it for the bottom of the form
        ret = New Rectangle(0, ThisForm.ClientSize.Height - ImaginaryBorderSize, ThisForm.Width, ImaginaryBorderSize)

        ' return it
        Return ret

    End Function

    ''' <summary>
    ''' Sets the right border region for resizing the form
    ''' </summary>
    ''' <param name="ThisForm">The form to set the right border region for</param>
    ''' <returns>The rectangle for the right border</returns>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Function RightForm(ByVal ThisForm As Form) As Rectangle
        ' holds the result
        Dim ret As Rectangle

        ' initalize it for the right of the form
        ret = New Rectangle(ThisForm.Width - ImaginaryBorderSize, 0, ImaginaryBorderSize, ThisForm.Height)

        Return ret

    End Function
    ''' <summary>
    ''' Sets the top left border region for resizing the form
    ''' </summary>
    ''' <param name="ThisForm">The form to set the top left border region for</param>
    ''' <returns>The rectangle for the top left border</returns>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Function TopLeftForm(ByVal ThisForm As Form) As Rectangle
        ' holds the result
        Dim ret As Rectangle

        ' initialize it for the top of the form
        ret = New Rectangle(0, 0, ThisForm.Width, ImaginaryBorderSize)

        ' return it
        Return ret

    End Function
    ''' <summary>
    ''' Sets the top right border region for resizing the form
    ''' </summary>
    ''' <param name="ThisForm">The form to set the top right border region for</param>
    ''' <returns>The rectangle for the top right border</returns>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Function TopRightForm(ByVal ThisForm As Form) As Rectangle
        ' holds the result
        Dim ret As Rectangle

        ' initalize it for the right of the form
        ret = New Rectangle(ThisForm.Width - ImaginaryBorderSize, 0, ImaginaryBorderSize, ImaginaryBorderSize)

        Return ret

    End Function
    ''' <summary>
    ''' Sets the bottom left border region for resizing the form
    ''' </summary>
    ''' <param name="ThisForm">The form to set the bottom left border region for</param>
    ''' <returns>The rectangle for the bottom left border</returns>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Function BottomLeftForm(ByVal ThisForm As Form) As Rectangle
        ' holds the result
        Dim ret As Rectangle

        ' initialize it for the bottom of the form
        ret = New Rectangle(0, ThisForm.Height - ImaginaryBorderSize, ImaginaryBorderSize, ImaginaryBorderSize)

        ' return it
        Return ret

    End Function
    ''' <summary>
    ''' Sets the bottom right border region for resizing the form
    ''' </summary>
    ''' <param name="ThisForm">The form to set the bottom right border region for</param>
    ''' <returns>The rectangle for the bottom right border</returns>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Function BottomRightForm(ByVal ThisForm As Form) As Rectangle
        ' holds the result
        Dim ret As Rectangle

        ' initalize it for the bottom of the form
        ret = New Rectangle(ThisForm.Width - ImaginaryBorderSize, ThisForm.Height - ImaginaryBorderSize, ImaginaryBorderSize, ImaginaryBorderSize)

        Return ret

    End Function

#End Region

#End Region


End Module

Public Class SetupCrossRef

    Public Property CarAbbreviation As String = ""
    Public Property CarSetupFolder As String = ""
    Public Property UniqueKey As String = ""

End Class
