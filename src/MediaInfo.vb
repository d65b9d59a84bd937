Imports System.Runtime.InteropServices
Imports System.Text

Namespace MediaInfolib

    ''' <summary>
    ''' Reads stream information through the MediaInfo library (libmediainfo). The MediaInfoA_*
    ''' entry points take and return UTF-8 text.
    ''' </summary>
    Public Class MediaInfo

        ''' <summary>
        ''' Each MediaInfoA_* call takes the handle from MediaInfoA_New; the Byte() parameters
        ''' receive NUL-terminated UTF-8 built by Utf8.
        ''' </summary>
        Private Declare Function MediaInfoA_New Lib "libmediainfo.so.0" () As IntPtr
        Private Declare Sub MediaInfoA_Delete Lib "libmediainfo.so.0" (ByVal Handle As IntPtr)
        Private Declare Function MediaInfoA_Open Lib "libmediainfo.so.0" (ByVal Handle As IntPtr, ByVal FileName As Byte()) As UIntPtr
        Private Declare Sub MediaInfoA_Close Lib "libmediainfo.so.0" (ByVal Handle As IntPtr)
        Private Declare Function MediaInfoA_Get Lib "libmediainfo.so.0" (ByVal Handle As IntPtr, ByVal StreamKind As UIntPtr, ByVal StreamNumber As UIntPtr, ByVal Parameter As Byte(), ByVal KindOfInfo As UIntPtr, ByVal KindOfSearch As UIntPtr) As IntPtr
        Private Declare Function MediaInfoA_Count_Get Lib "libmediainfo.so.0" (ByVal Handle As IntPtr, ByVal StreamKind As UIntPtr, ByVal StreamNumber As IntPtr) As UIntPtr

        ''' <summary>
        ''' Created once in New and used by every call. Open and Close can be repeated on it, and
        ''' only Finalize deletes it.
        ''' </summary>
        Private mHandle As IntPtr

        Public Sub New()
            mHandle = MediaInfoA_New()
        End Sub

        Protected Overrides Sub Finalize()
            MediaInfoA_Delete(mHandle)
        End Sub

        ''' <summary>Opens a file; returns 1 when it could be read, 0 otherwise.</summary>
        Public Function Open(ByVal FileName As String) As Integer
            ' The native result is converted to UInt32 and then to Integer.
            Return CInt(MediaInfoA_Open(mHandle, Utf8(FileName)).ToUInt32())
        End Function

        Public Sub Close()
            MediaInfoA_Close(mHandle)
        End Sub

        ''' <summary>
        ''' UInteger.MaxValue as the stream number asks for the number of streams of that kind.
        ''' </summary>
        Public Function Count_Get(ByVal StreamKind As StreamKind, Optional ByVal StreamNumber As UInteger = UInteger.MaxValue) As Integer
            ' The UInteger.MaxValue sentinel becomes -1 on the native side; any other number is
            ' widened through Long, so 3 stays 3.
            Dim iNumber As IntPtr = If(StreamNumber = UInteger.MaxValue, New IntPtr(-1), New IntPtr(CLng(StreamNumber)))
            Return CInt(MediaInfoA_Count_Get(mHandle, New UIntPtr(StreamKind), iNumber).ToUInt32())
        End Function

        Public Function Get_(ByVal StreamKind As StreamKind, ByVal StreamNumber As Integer, ByVal Parameter As String, ByVal KindOfInfo As InfoKind, ByVal KindOfSearch As InfoKind) As String
            ' CUInt throws on a negative stream number, so callers pass zero-based indexes.
            Dim pText As IntPtr = MediaInfoA_Get(mHandle, New UIntPtr(StreamKind), New UIntPtr(CUInt(StreamNumber)), Utf8(Parameter), New UIntPtr(KindOfInfo), New UIntPtr(KindOfSearch))
            ' A null pointer comes back as an empty string.
            If pText = IntPtr.Zero Then Return String.Empty
            Dim iLength As Integer = 0
            ' Counts bytes up to the terminating zero, so "AVC" followed by 0 gives iLength 3.
            While Marshal.ReadByte(pText, iLength) <> 0
                iLength += 1
            End While
            ' When iLength is 0 this declares abText(-1), an empty array, so the result is an
            ' empty string.
            Dim abText(iLength - 1) As Byte
            Marshal.Copy(pText, abText, 0, iLength)
            ' The whole array is decoded at once, so multi-byte UTF-8 characters stay intact.
            Return Encoding.UTF8.GetString(abText)
        End Function

        Private Shared Function Utf8(ByVal sText As String) As Byte()
            ' The appended Chr(0) supplies the terminator, so "a.mkv" becomes 6 bytes.
            Return Encoding.UTF8.GetBytes(sText & Chr(0))
        End Function
    End Class

End Namespace
