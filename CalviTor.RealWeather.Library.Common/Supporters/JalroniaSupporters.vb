' Turns strings into encrypted byte blobs and back, and downloads weather files from a remote
' service. PackingSupporter joins values with the character code 244 as a separator, builds padded
' marker strings, and passes all text through TextSupporter for encryption and decryption.
' RemoteStorageSupporter lists the remote files, parsing a UTC date out of each listing line. It
' then fetches a chosen file: first it asks for a download URL, then for the total length, then
' for consecutive byte portions. Failures are reported through two nested exception types.
Imports CalviTor.SystemSupporter
Imports System.IO
Imports System.Text


Namespace Supporters

#Region "Packing - Unpacking"

    Public Class PackingSupporter

        ''' <summary>
        ''' Puts the code 244 character between values but not before the first, so ("a","b")
        ''' becomes "a", separator, "b" before encryption. An empty array encrypts an empty string.
        ''' </summary>
        Public Shared Function Pack(ByVal ParamArray pValues As String()) As Byte()
            Dim mResult As New Text.StringBuilder()
            Dim mFirst As String = ""
            For Each mString As String In pValues
                mResult.Append(mFirst)
                mResult.Append(mString)
                mFirst = Chr(244)
            Next
            Return TextSupporter.Encrypt(mResult.ToString())
        End Function

        Friend Shared Function PackGuid(ByVal pValue As Guid) As Byte()
            Return Pack(New String() {pValue.ToString()})
        End Function

        ''' <summary>
        ''' Builds 25 to 39 random characters (codes 65 to 121, because the upper bounds of
        ''' Random.Next are exclusive), then the first letter of the Boolean's text, then the same
        ''' number of random characters again. The marker letter therefore always sits at the exact
        ''' centre, which IsMarkedCenter relies on.
        ''' </summary>
        Friend Shared Function CreateRandomPadding(ByVal pValue As Boolean) As Byte()
            Dim mRandomizer As New Random()
            Dim mLength As Byte = mRandomizer.Next(25, 40)
            Dim mResult As New Text.StringBuilder()
            For mCounter As Byte = 1 To mLength
                mResult.Append(Chr(mRandomizer.Next(65, 122)))
            Next
            mResult.Append(pValue.ToString().Substring(0, 1))
            For mNewCounter As Byte = 1 To mLength
                mResult.Append(Chr(mRandomizer.Next(65, 122)))
            Next
            Return TextSupporter.Encrypt(mResult.ToString())
        End Function

        Friend Shared Function DecryptToText(ByVal pValue As Byte()) As String
            Return TextSupporter.Decrypt(pValue)
        End Function

        Friend Shared Function UnpackValues(ByVal pValue As Byte()) As String()
            ' A packed value that itself contained character 244 comes back as several items.
            Return DecryptToText(pValue).Split(Chr(244))
        End Function

        Friend Shared Function UnpackGuid(ByVal pValue As Byte()) As Guid
            Return New Guid(DecryptToText(pValue))
        End Function

        Friend Shared Function UnpackInt(ByVal pValue As Byte()) As Int32
            ' Convert.ToInt32 throws if the decrypted text is not a valid integer.
            Return Convert.ToInt32(DecryptToText(pValue))
        End Function

        ''' <summary>
        ''' Padded text has odd length 2n+1, so (Length-1)/2 is exactly n, the centre index. With n
        ''' = 30 the length is 61 and index 30 is read.
        ''' </summary>
        Friend Shared Function IsMarkedCenter(ByVal pValue As Byte()) As Boolean
            Dim mValue As String = DecryptToText(pValue)
            Select Case mValue.Substring((mValue.Length - 1) / 2, 1)
                Case ResourceStrings.Lookup(32702)
                    Return True
                Case Else
                    Return False
            End Select
        End Function

    End Class

#End Region

#Region "Remote Storage"

    ''' <summary>
    ''' provides methods to handle remote downloads
    ''' </summary>
    Public Class RemoteStorageSupporter

#Region "Exceptions"

        ''' <summary>
        ''' Carries a fixed resource message and is the wrapper for any download or listing failure.
        ''' </summary>
        Public Class WeatherDownloadFailedException
            Inherits Exception

            Public Sub New(ByVal pInnerException As Exception)
                MyBase.New(ResourceStrings.Lookup(32729), pInnerException)
            End Sub

        End Class

        Public Class WeatherDownloadNotAuthorizedException
            Inherits Exception

            Public Sub New(ByVal pInnerException As Exception)
                MyBase.New(ResourceStrings.Lookup(32744), pInnerException)
            End Sub

        End Class

#End Region

#Region "Classes"

        Public Class RemoteStorageFileInfo

            Public Property Name As String = ""

            Public ReadOnly Property FileName As String
                Get
                    ' If the separator is absent, LastIndexOf gives -1 and the whole Name is
                    ' returned.
                    Return Name.Substring(Name.LastIndexOf(ResourceStrings.Lookup(32755)) + 1)
                End Get
            End Property

            ''' <summary>
            ''' The constructor always overwrites this default of the local current time.
            ''' </summary>
            Public Property UtcDate As Date = Now

            Public Sub New(ByVal pName As String, ByVal pUtcDate As Date)
                Name = pName
                UtcDate = pUtcDate
            End Sub

        End Class

#End Region

        ''' <summary>
        ''' retrieves files list from remote storage
        ''' </summary>
        ''' <param name="pStatusDelegate">[OPTIONAL | 0..1] - callback method for visualization of download progress</param>
        ''' <returns>list of available files on remote storage</returns>
        Public Shared Function GetFilesHttp(Optional ByVal pStatusDelegate As NetSupporter.UpdateDownloadStatus = Nothing) As IEnumerable(Of RemoteStorageFileInfo)
            Dim mWriter As New List(Of RemoteStorageFileInfo)
            Dim mDateParts As String() = Nothing
            Try
                ' The listing is split on carriage returns only, so any line feeds stay attached
                ' to the following lines.
                Dim mLines As String() = JalroniaWebApiSupporter.GetWeatherListing().Split(Chr(13))
                For Each mLine As String In mLines
                    If (mLine.Contains(ResourceStrings.Lookup(32694))) Then
                        ' After the last separator, the marker is replaced, and the text is cut at
                        ' the first ";". The remainder is split on "_" into year, month, day, hour
                        ' and minute, in that order.
                        mDateParts = mLine.Substring(mLine.LastIndexOf(ResourceStrings.Lookup(32691)) + 1).Replace(ResourceStrings.Lookup(32694), ResourceStrings.Lookup(32717)).Split(";")(0).Split("_")
                        ' The string parts are converted implicitly to integers for the Date
                        ' constructor. A malformed line throws and ends the whole listing.
                        mWriter.Add(New RemoteStorageFileInfo(mLine, New Date(mDateParts(0), mDateParts(1), mDateParts(2), mDateParts(3), mDateParts(4), 0)))
                    End If
                Next
                ' The newest files come first.
                Return From qItem In mWriter Select qItem Order By qItem.UtcDate Descending
            Catch ex As WeatherDownloadFailedException
                Throw
            End Try
        End Function

        ''' <summary>
        ''' downloads file from remote storage
        ''' </summary>
        ''' <param name="pFileName">filename of file to download</param>
        ''' <param name="pProductDerivateId">ID of product to download derivate for</param>
        ''' <param name="pSerialKey">serial key for authentication against remote storage</param>
        ''' <param name="pHardwareId">hardware ID for authentication against remote storage</param>
        ''' <param name="pStatusDelegate">[OPTIONAL | 0..1] - callback method for visualization of download progress</param>
        ''' <returns>fetched file</returns>
        Public Shared Function DownloadFile(ByVal pFileName As String, ByVal pProductDerivateId As Guid, ByVal pSerialKey As String, ByVal pHardwareId As String, Optional ByVal pStatusDelegate As NetSupporter.UpdateDownloadStatus = Nothing) As Byte()
            Dim mUpdateUrl As String = String.Empty
            Dim mLength As String = CStr(0)
            Dim mLengthAsInt As Int32 = 0
            Dim mWriter As New List(Of Byte)
            Dim mCurrentData As Byte() = Nothing
            Dim mCurrentLength As Integer = 0
            Dim mCurrentEnd As Integer = 0
            Dim mCurrentSize As Integer = 0
            Try
                mUpdateUrl = JalroniaWebApiSupporter.InitiateDownload(pProductDerivateId, pSerialKey, pHardwareId, pFileName)
                ' The service reports refusal or failure through special URL strings, compared
                ' here in lower case.
                Select Case mUpdateUrl.ToLower()
                    Case ResourceStrings.Lookup(32719)
                        Throw New WeatherDownloadNotAuthorizedException(Nothing)
                    Case ResourceStrings.Lookup(32707)
                        Throw New WeatherDownloadFailedException(Nothing)
                End Select
                mLength = JalroniaWebApiSupporter.GetDownloadLength(mUpdateUrl)
                Select Case mLength.ToLower()
                    Case ResourceStrings.Lookup(32707)
                        Throw New WeatherDownloadFailedException(Nothing)
                End Select
                ' A length of zero skips the loop and returns an empty array.
                mLengthAsInt = Convert.ToInt32(mLength)
                mCurrentLength = 0
                While (mCurrentLength < mLengthAsInt)
                    ' Each portion covers at most 131072 bytes, inclusive of both ends. For a
                    ' length of 300000 the portions are 0-131071, 131072-262143 and 262144-299999
                    ' (37856 bytes). Only the last of these passes True as the final flag.
                    mCurrentEnd = mCurrentLength + 131071
                    If (mCurrentEnd > mLengthAsInt - 1) Then
                        mCurrentEnd = mLengthAsInt - 1
                    End If
                    mCurrentSize = mCurrentEnd - mCurrentLength + 1
                    mCurrentData = JalroniaWebApiSupporter.GetDownloadPortion(mUpdateUrl, mCurrentLength, mCurrentSize, mCurrentEnd = (mLengthAsInt - 1))
                    mWriter.AddRange(mCurrentData)
                    mCurrentLength += mCurrentSize
                    If Not pStatusDelegate Is Nothing Then
                        ' Reports the total and the bytes received so far after each portion.
                        pStatusDelegate.Invoke(mLengthAsInt, mCurrentLength)
                    End If
                End While
                Return mWriter.ToArray()
            Catch ex As WeatherDownloadNotAuthorizedException
                Throw
            Catch ex As Exception
                ' Every other error, including the explicit failure signals above, becomes a
                ' WeatherDownloadFailedException without the original cause.
                Throw New WeatherDownloadFailedException(Nothing)
            End Try
        End Function

    End Class

#End Region

End Namespace
