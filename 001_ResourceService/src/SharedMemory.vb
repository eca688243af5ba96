' Shares a fixed-size block of bytes between processes through a named memory mapping. On Windows
' the block is a paging-file mapping guarded by a named Mutex; elsewhere it is a file in a shared
' folder guarded by flock. Open must come first: it sets SharePoint and Mu, which every accessor
' uses, and it reports whether this process is the master. The block begins with a 4-byte Int32
' flag used by DataExists and ResetMemory, and the Read and Write overloads address SharePoint + 4
' + StartIndex, so callers' offsets count from just after that flag. ShmLock gives both platforms
' the same WaitOne/ReleaseMutex/Dispose shape, and Close releases the view, the handles and Mu.
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

''' <summary>
''' 共有メモリクラス
''' </summary>
Public Class SharedMemory

    ''' <summary>
    ''' Open's result codes: Master and Succeed share 0, Subsidiary is 1 and Fail is 2, so a test
    ''' against Succeed also matches Master.
    ''' </summary>
    Enum ReturnType As Integer
        Master    '共有メモリの作成側
        Succeed = Master  '共有メモリの作成側
        Subsidiary  '書き込み、読み込み(初期化済み）
        Fail
    End Enum

    ''' <summary>
    ''' The ORed bits come to &amp;HF001F, the Windows FILE_MAP_ALL_ACCESS mask, so the view can be
    ''' read and written.
    ''' </summary>
    Private Const FILE_MAP_ALL_ACCESS As Integer = &H1 Or &H2 Or &H4 Or &H8 Or &H10 Or &HF0000
    Private Const PAGE_READWRITE As Integer = 4
    ''' <summary>
    ''' Passing -1 as the file handle makes CreateFileMapping back the mapping with the paging file
    ''' instead of a disk file. The Integer and Long forms feed the two overloads below, and Open
    ''' picks one by process bitness.
    ''' </summary>
    Private Const INVALID_HANDLE_VALUE_x86 As Integer = -1
    Private Const INVALID_HANDLE_VALUE_x64 As Long = -1

    ''' <summary>
    ''' Both overloads return the mapping handle as Integer; zero means failure, which Open reports
    ''' as Fail.
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Unicode)>
    Private Shared Function CreateFileMapping(hFile As Integer, lpFileMappigAttributes As Integer, flProtect As Integer, dwMaximumSizeHigh As Integer, dwMaximumSizeLow As Integer, lpName As String) As Integer
    End Function

    <DllImport("kernel32.dll", CharSet:=CharSet.Unicode)>
    Private Shared Function CreateFileMapping(hFile As Long, lpFileMappigAttributes As Integer, flProtect As Integer, dwMaximumSizeHigh As Integer, dwMaximumSizeLow As Integer, lpName As String) As Integer
    End Function

    ''' <summary>
    ''' MapViewOfFile returns the view's base address, or zero on failure; InitDone looks at that
    ''' value.
    ''' </summary>
    Private Declare Function MapViewOfFile Lib "kernel32" (hFileMappingObject As Integer, dwDesiredAccess As Integer, dwFileOffsetHigh As Integer, dwFileOffsetLow As Integer, dwNumberOfBytesToMap As Integer) As IntPtr
    Private Declare Function MapViewOfFile Lib "kernel32" (hFileMappingObject As Long, dwDesiredAccess As Integer, dwFileOffsetHigh As Integer, dwFileOffsetLow As Integer, dwNumberOfBytesToMap As Integer) As IntPtr
    Private Declare Function CloseHandle Lib "kernel32" (hObject As Integer) As Integer
    Private Declare Function CloseHandle Lib "kernel32" (hObject As Long) As Integer
    Private Declare Function UnmapViewOfFile Lib "kernel32" (lpBaseAddress As IntPtr) As Integer

    ''' <summary>
    ''' Base address of the mapped block. Bytes 0-3 hold the flag read by DataExists and cleared by
    ''' ResetMemory; data offsets used by the accessors start at byte 4.
    ''' </summary>
    Friend SharePoint As IntPtr
    Private FileHandle_x86 As Integer
    Private FileHandle_x64 As Long
    ''' <summary>
    ''' Guards every access to the block. Open creates it, Close disposes it, and it is Nothing
    ''' before Open.
    ''' </summary>
    Friend Mu As ShmLock
    ''' <summary>
    ''' Used only off Windows. Close tells the file-backed path from the Windows one by View being
    ''' non-Nothing, and MasterFd stays -1 unless this process holds the master flock.
    ''' </summary>
    Private MapFile As IO.FileStream, Map As IO.MemoryMappedFiles.MemoryMappedFile, View As IO.MemoryMappedFiles.MemoryMappedViewAccessor, MasterFd As Integer = -1

    ''' <summary>
    ''' Creates or opens the named mapping with DataLength + 4 bytes, the extra 4 holding the flag
    ''' at the start, and maps all of it. Master status is then decided by the named mutex, not by
    ''' the mapping.
    ''' </summary>
    Public Function Open(MemoryName As String, DataLength As Integer) As SharedMemory.ReturnType
        If Environment.OSVersion.Platform = PlatformID.Unix Then Return OpenFile(MemoryName, DataLength)

        If Environment.Is64BitProcess Then
            ' When a mapping of this name already exists, CreateFileMapping returns a handle to
            ' it, so a later process opens the same memory. The whole size goes in the low 32
            ' bits, so DataLength + 4 must fit an Integer.
            FileHandle_x64 = CreateFileMapping(INVALID_HANDLE_VALUE_x64, 0, PAGE_READWRITE, 0, DataLength + 4, MemoryName)
            If FileHandle_x64 = 0 Then
                Return ReturnType.Fail
            End If
            ' A byte count of zero maps the whole mapping into the view.
            SharePoint = MapViewOfFile(FileHandle_x64, FILE_MAP_ALL_ACCESS, 0, 0, 0)
        Else
            FileHandle_x86 = CreateFileMapping(INVALID_HANDLE_VALUE_x86, 0, PAGE_READWRITE, 0, DataLength + 4, MemoryName)
            If FileHandle_x86 = 0 Then
                Return ReturnType.Fail
            End If
            SharePoint = MapViewOfFile(FileHandle_x86, FILE_MAP_ALL_ACCESS, 0, 0, 0)
        End If

        Dim ReturnValue As ReturnType

        ' The first process to find the mutex named MemoryName & "_Mu" absent creates it and
        ' reports Master; any process that finds it existing reports Subsidiary. The mutex exists
        ' as long as some process holds a handle to it.
        Dim Mx As System.Threading.Mutex = Nothing
        If System.Threading.Mutex.TryOpenExisting(MemoryName & "_Mu", Mx) Then
            ReturnValue = ReturnType.Subsidiary
        Else
            ' initiallyOwned is False, so creating the mutex takes no lock; accessors take it
            ' through Mu.WaitOne.
            Mx = New System.Threading.Mutex(False, MemoryName & "_Mu")
            ReturnValue = ReturnType.Master
        End If
        Mu = New ShmLock(Mx)

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Open off Windows, where named mappings and named mutexes do not reach other processes: every
    ''' process maps the same file, MemoryName.shm in the folder named by the environment variable
    ''' PLC_SHM_DIR (default /dev/shm), so two stations on one machine each set their own folder. The
    ''' master is the process holding an exclusive flock on that file; the kernel drops it when the
    ''' process ends.
    ''' </summary>
    Private Function OpenFile(MemoryName As String, DataLength As Integer) As ReturnType
        Dim Dir As String = Environment.GetEnvironmentVariable("PLC_SHM_DIR")
        If String.IsNullOrEmpty(Dir) Then Dir = If(IO.Directory.Exists("/dev/shm"), "/dev/shm", IO.Path.GetTempPath())
        IO.Directory.CreateDirectory(Dir)
        Dim FileName As String = IO.Path.Combine(Dir, MemoryName & ".shm")
        ' FileShare.ReadWrite lets every process keep the same file open at once, and OpenOrCreate
        ' makes the first one create it.
        MapFile = New IO.FileStream(FileName, IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
        ' The file only grows. A file already longer than DataLength + 4 keeps its length and
        ' contents; a new or shorter one is extended.
        If MapFile.Length < DataLength + 4 Then MapFile.SetLength(DataLength + 4)
        ' leaveOpen is True, so the map does not dispose MapFile and Close disposes it separately.
        ' No map name is needed because processes share the memory through the file itself.
        Map = IO.MemoryMappedFiles.MemoryMappedFile.CreateFromFile(MapFile, Nothing, DataLength + 4, IO.MemoryMappedFiles.MemoryMappedFileAccess.ReadWrite, Nothing, IO.HandleInheritability.None, True)
        View = Map.CreateViewAccessor(0, DataLength + 4)
        ' The handle points at the start of the mapped pages, and PointerOffset adds the distance
        ' from there to offset 0 of the view. SharePoint is therefore file position 0, the same
        ' base that the Windows path produces.
        SharePoint = New IntPtr(View.SafeMemoryMappedViewHandle.DangerousGetHandle().ToInt64 + View.PointerOffset)
        ' The lock file is kept apart from the .shm file so that the master's flock on the .shm
        ' file, taken below, never blocks Mu.
        Mu = New ShmLock(FileName & ".lock")
        ' A second descriptor on the .shm file, used only for the master lock. Its flock contends
        ' with other processes' own opens of the file.
        MasterFd = ShmLock.SysOpen(FileName, ShmLock.O_RDWR, 0)
        ' A non-blocking exclusive flock. Success means no live process holds it, so this one is
        ' master and keeps MasterFd open to hold the lock; failure means another process is
        ' master.
        If ShmLock.Flock(MasterFd, ShmLock.LOCK_EX Or ShmLock.LOCK_NB) = 0 Then Return ReturnType.Master
        ShmLock.SysClose(MasterFd)
        MasterFd = -1
        Return ReturnType.Subsidiary
    End Function

    Public Overridable Sub Close()
        ' Off Windows the lock taken here is never given back through ReleaseMutex. Mu.Dispose
        ' closes the lock file, which drops its flock, and exits every level this thread holds.
        If View IsNot Nothing Then
            ' Unmapped while Mu is held, so no other thread of this process is inside an accessor;
            ' once Mu is disposed, they throw ObjectDisposedException as with a disposed Mutex.
            Mu.WaitOne()
            View.Dispose() : Map.Dispose() : MapFile.Dispose()
            View = Nothing
            ' Closing MasterFd drops the master flock, so the next process to Open can become
            ' Master.
            If MasterFd >= 0 Then ShmLock.SysClose(MasterFd)
            MasterFd = -1
            Mu.Dispose()
            Return
        End If
        ' Unmaps this process's view and closes its handle; the mapping itself lasts while any
        ' other process still has it open.
        UnmapViewOfFile(SharePoint)
        If Environment.Is64BitProcess Then
            CloseHandle(FileHandle_x64)
        Else
            CloseHandle(FileHandle_x86)
        End If
        If Not IsNothing(Mu) Then Mu.Dispose()
    End Sub

    ''' <summary>
    ''' Clears only the 4-byte flag at the start of the block, so DataExists turns False; the data
    ''' bytes after it stay as they are.
    ''' </summary>
    Public Sub ResetMemory()

        Try
            Mu.WaitOne()
            WriteInt32(SharePoint, 0)
        Finally
            Mu.ReleaseMutex()
        End Try

    End Sub

    ''' <summary>
    ''' True when the Int32 flag at the very start of the block is nonzero. An exception while
    ''' reading reports False.
    ''' </summary>
    Public ReadOnly Property DataExists As Boolean
        Get
            Try
                Mu.WaitOne()

                If Marshal.ReadInt32(SharePoint) <> 0 Then
                    Return True
                Else
                    Return False
                End If

            Catch ex As Exception
                Return False
            Finally
                Mu.ReleaseMutex()
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Reports whether Open obtained a view address; a failed MapViewOfFile leaves SharePoint at
    ''' zero.
    ''' </summary>
    Public ReadOnly Property InitDone As Boolean
        Get
            Try
                Mu.WaitOne()

                If Environment.Is64BitProcess Then
                    Return SharePoint.ToInt64 > 0
                Else
                    Return SharePoint.ToInt32 > 0
                End If

            Catch ex As Exception
                Return False
            Finally
                Mu.ReleaseMutex()
            End Try
        End Get
    End Property


    ''' <summary>
    ''' Copies length bytes from data offset StartIndex into a new array. A length of 0 gives an
    ''' empty array, and a negative length or a failed copy returns Nothing.
    ''' </summary>
    Public Function ReadBytes(StartIndex As Integer, length As Integer) As Byte()
        Dim ReturnValue As Byte()

        Try
            Mu.WaitOne()

            ReDim ReturnValue(length - 1)

            If Environment.Is64BitProcess Then
                ' 64-bit processes build addresses with ToInt64 and 32-bit ones with ToInt32, and
                ' every accessor below repeats this pattern. Example: StartIndex 10 touches byte
                ' 14 of the block.
                Marshal.Copy(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), ReturnValue, 0, ReturnValue.Length)
            Else
                Marshal.Copy(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), ReturnValue, 0, ReturnValue.Length)
            End If

            Return ReturnValue

        Catch ex As Exception
            Return Nothing
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    ''' <summary>
    ''' Reads bit No of a bit field that starts at StartIndex: the byte is StartIndex + No \ 8 and
    ''' the bit is No Mod 8. For No = 11 that tests mask 1 &lt;&lt; 3 = 8 in the second byte.
    ''' Because No is a Byte, a field spans at most 32 bytes.
    ''' </summary>
    Public Function ReadBoolean(StartIndex As Integer, No As Byte) As Boolean
        Dim ReturnValue As Byte

        Try
            Mu.WaitOne()

            If Environment.Is64BitProcess Then
                ReturnValue = Marshal.ReadByte(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex + No \ 8))
            Else
                ReturnValue = Marshal.ReadByte(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex + No \ 8))
            End If

            If (ReturnValue And (1 << (No Mod 8))) <> 0 Then Return True Else Return False

        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try

    End Function

    Public Function ReadByte(StartIndex As Integer) As Byte
        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                Return Marshal.ReadByte(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex))
            Else
                Return Marshal.ReadByte(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex))
            End If
        Catch ex As Exception
            Return CByte(0)
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    ''' <summary>
    ''' One byte per character, turned into a Char by Chr using the current ANSI code page;
    ''' Write(StartIndex, Char) stores the matching byte.
    ''' </summary>
    Public Function ReadChar(StartIndex As Integer) As Char
        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                Return Chr(Marshal.ReadByte(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex)))
            Else
                Return Chr(Marshal.ReadByte(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex)))
            End If
        Catch ex As Exception
            Return Chr(0)
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    Public Function ReadInt16(StartIndex As Integer) As Int16
        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                Return Marshal.ReadInt16(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex))
            Else
                Return Marshal.ReadInt16(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex))
            End If
        Catch ex As Exception
            Return 0
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    ''' <summary>
    ''' Reads the same two bytes as ReadInt16, puts them into Bit16_Base's S member and returns its
    ''' U member. This is the reverse of Write(StartIndex, UInt16), which sets U and stores S.
    ''' </summary>
    Public Function ReadUInt16(StartIndex As Integer) As UInt16
        Dim b As Bit16_Base

        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                b.S = Marshal.ReadInt16(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex))
            Else
                b.S = Marshal.ReadInt16(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex))
            End If

            Return b.U

        Catch ex As Exception
            Return 0
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function


    Public Function ReadInt32(StartIndex As Integer) As Int32
        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                Return Marshal.ReadInt32(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex))
            Else
                Return Marshal.ReadInt32(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex))
            End If
        Catch ex As Exception
            Return 0
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    ''' <summary>
    ''' Reads the same four bytes as ReadInt32, puts them into L and returns D. ReadSingle reads the
    ''' field through F instead, and the matching Write overloads set D or F and store L.
    ''' </summary>
    Public Function ReadUInt32(StartIndex As Integer) As UInt32
        Dim b As Bit32_Base

        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                b.L = Marshal.ReadInt32(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex))
            Else
                b.L = Marshal.ReadInt32(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex))
            End If

            Return b.D

        Catch ex As Exception
            Return 0
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    Public Function ReadSingle(StartIndex As Integer) As Single
        Dim b As Bit32_Base
        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                b.L = Marshal.ReadInt32(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex))
            Else
                b.L = Marshal.ReadInt32(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex))
            End If

            Return b.F

        Catch ex As Exception
            Return 0
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    Public Function ReadLong(StartIndex As Integer) As Int64
        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                Return Marshal.ReadInt64(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex))
            Else
                Return Marshal.ReadInt64(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex))
            End If
        Catch ex As Exception
            Return 0
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    ''' <summary>
    ''' Reads eight bytes as Int64 into Lng and returns ULng. ReadDouble uses DF the same way, and
    ''' Write(UInt64) and Write(Double) set those members and store Lng.
    ''' </summary>
    Public Function ReadULong(StartIndex As Integer) As UInt64
        Dim b As Bit64_Base

        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                b.Lng = Marshal.ReadInt64(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex))
            Else
                b.Lng = Marshal.ReadInt64(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex))
            End If

            Return b.ULng

        Catch ex As Exception
            Return 0
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    Public Function ReadDouble(StartIndex As Integer) As Double
        Dim b As Bit64_Base

        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                b.Lng = Marshal.ReadInt64(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex))
            Else
                b.Lng = Marshal.ReadInt64(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex))
            End If

            Return b.DF

        Catch ex As Exception
            Return 0
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    ''' <summary>
    ''' String layout: an Int32 byte count at StartIndex, followed by that many bytes at StartIndex
    ''' + 4; that is why the address below adds 8 (4 for the flag, 4 for the count). Only counts
    ''' from 1 to 512 are decoded. Zero, negative or larger counts return "", so a 600-byte string
    ''' written by Write(StartIndex, String) reads back as "".
    ''' </summary>
    Public Function ReadString(StartIndex As Integer) As String
        Dim result As Byte()

        Try
            Mu.WaitOne()

            If Environment.Is64BitProcess Then
                Dim StrLength As Int32 = Marshal.ReadInt32(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex))
                Select Case StrLength
                    Case 1 To 512
                        ReDim result(StrLength - 1)
                        Marshal.Copy(New IntPtr(SharePoint.ToInt64 + 8 + StartIndex), result, 0, result.Length)
                    Case Else
                        Return ""
                End Select
            Else
                Dim StrLength As Integer = Marshal.ReadInt32(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex))
                Select Case StrLength
                    Case 1 To 512
                        ReDim result(StrLength - 1)
                        Marshal.Copy(New IntPtr(SharePoint.ToInt32 + 8 + StartIndex), result, 0, result.Length)
                    Case Else
                        Return ""
                End Select
            End If

            ' Decodes with Encoding.Default, as the writer encodes, so text round-trips only when
            ' both processes have the same default encoding.
            Return System.Text.Encoding.Default.GetString(result)

        Catch ex As Exception
            Return ""
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    ''' <summary>
    ''' Reads the layout written by Write(startIndex, Byte(,)): width as Int32 at startIndex, height
    ''' at startIndex + 4, then width * height grayscale bytes row by row from startIndex + 8. Width
    ''' and height must each be within 1 to 10000, or Nothing is returned.
    ''' </summary>
    Public Function ReadBitmap(startIndex As Integer) As Bitmap
        Dim width As Integer
        Dim height As Integer
        Dim ImageByte As Byte()

        Try
            width = ReadInt32(startIndex)
            height = ReadInt32(startIndex + 4)

            Select Case width
                Case 1 To 10000
                Case Else
                    Return Nothing
            End Select

            Select Case height
                Case 1 To 10000
                Case Else
                    Return Nothing
            End Select

            ' At most 10000 * 10000 = 100,000,000 bytes, a product that still fits an Integer.
            ImageByte = ReadBytes(startIndex + 8, width * height)
            Dim bmp As New Bitmap(width, height, System.Drawing.Imaging.PixelFormat.Format8bppIndexed)
            ' Palette entry i becomes gray (i, i, i), so pixel byte 0 shows black and 255 shows
            ' white, matching the writer's 0 = darkest.
            Dim pal As System.Drawing.Imaging.ColorPalette = bmp.Palette
            For i As Integer = 0 To 255
                pal.Entries(i) = System.Drawing.Color.FromArgb(i, i, i)
            Next
            bmp.Palette = pal
            Dim bd As System.Drawing.Imaging.BitmapData = bmp.LockBits(New System.Drawing.Rectangle(0, 0, width, height), System.Drawing.Imaging.ImageLockMode.WriteOnly, bmp.PixelFormat)
            ' Copied row by row because bitmap rows are padded to Stride bytes. A width of 10
            ' gives a stride of 12, so the source advances by width and the destination by Stride.
            For y As Integer = 0 To height - 1
                Marshal.Copy(ImageByte, y * width, New IntPtr(bd.Scan0.ToInt64 + CLng(y) * bd.Stride), width)
            Next
            bmp.UnlockBits(bd)
            Return bmp
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sets or clears one bit by reading, changing and rewriting its byte while holding Mu, so
    ''' another writer going through Mu cannot lose a bit in the same byte. The byte and bit are
    ''' located as in ReadBoolean.
    ''' </summary>
    Public Function Write(StartIndex As Integer, No As Byte, Data As Boolean) As Boolean
        Dim ReadByteData As Byte

        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                ReadByteData = Marshal.ReadByte(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex + No \ 8))
            Else
                ReadByteData = Marshal.ReadByte(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex + No \ 8))
            End If

            If Data Then
                ReadByteData = ReadByteData Or CByte(1 << (No Mod 8))
            Else
                ' For clearing, the mask XOR &HFF keeps every other bit: for No = 11, mask 8
                ' becomes &HF7.
                ReadByteData = ReadByteData And (CByte(1 << (No Mod 8)) Xor &HFF)
            End If

            If Environment.Is64BitProcess Then
                WriteByte(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex + No \ 8), ReadByteData)
            Else
                WriteByte(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex + No \ 8), ReadByteData)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    ''' <summary>
    ''' Copies the whole array to the data offset; a Nothing array makes Marshal.Copy throw, and
    ''' False is returned.
    ''' </summary>
    Public Function Write(StartIndex As Integer, Data As Byte()) As Boolean

        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                Marshal.Copy(Data, 0, New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), Data.Length)
            Else
                Marshal.Copy(Data, 0, New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), Data.Length)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    ''' <summary>
    ''' Copies length bytes of Data, starting at Data(Index), to the data offset.
    ''' </summary>
    Public Function Write(StartIndex As Integer, Data As Byte(), Index As Integer, length As Integer) As Boolean
        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                Marshal.Copy(Data, Index, New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), length)
            Else
                Marshal.Copy(Data, Index, New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), length)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function



    Public Function Write(StartIndex As Integer, Data As Byte) As Boolean
        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                Marshal.WriteByte(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), Data)
            Else
                Marshal.WriteByte(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), Data)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    ''' <summary>
    ''' CByte(Asc(Data)) stores the character's ANSI code page value. A code above 255 makes CByte
    ''' throw, and the method returns False.
    ''' </summary>
    Public Function Write(StartIndex As Integer, Data As Char) As Boolean
        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                Marshal.WriteByte(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), CByte(Asc(Data)))
            Else
                Marshal.WriteByte(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), CByte(Asc(Data)))
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    Public Function Write(StartIndex As Integer, Data As Short) As Boolean
        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                Marshal.WriteInt16(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), Data)
            Else
                Marshal.WriteInt16(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), Data)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    ''' <summary>
    ''' Stores the value through Bit16_Base: sets U, then writes S as the Int16 that
    ''' Marshal.WriteInt16 takes.
    ''' </summary>
    Public Function Write(StartIndex As Integer, Data As UInt16) As Boolean
        Dim b As Bit16_Base

        Try
            Mu.WaitOne()
            b.U = Data
            If Environment.Is64BitProcess Then
                Marshal.WriteInt16(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), b.S)
            Else
                Marshal.WriteInt16(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), b.S)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    Public Function Write(StartIndex As Integer, Data As Int32) As Boolean
        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                Marshal.WriteInt32(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), Data)
            Else
                Marshal.WriteInt32(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), Data)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    Public Function Write(StartIndex As Integer, Data As UInt32) As Boolean
        Dim b As Bit32_Base

        Try
            Mu.WaitOne()
            b.D = Data
            If Environment.Is64BitProcess Then
                Marshal.WriteInt32(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), b.L)
            Else
                Marshal.WriteInt32(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), b.L)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    Public Function Write(StartIndex As Integer, Data As Single) As Boolean
        Dim b As Bit32_Base

        Try
            Mu.WaitOne()
            b.F = Data
            If Environment.Is64BitProcess Then
                Marshal.WriteInt32(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), b.L)
            Else
                Marshal.WriteInt32(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), b.L)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function


    Public Function Write(StartIndex As Integer, Data As Int64) As Boolean
        Try
            Mu.WaitOne()
            If Environment.Is64BitProcess Then
                Marshal.WriteInt64(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), Data)
            Else
                Marshal.WriteInt64(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), Data)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    Public Function Write(StartIndex As Integer, Data As UInt64) As Boolean
        Dim b As Bit64_Base

        Try
            Mu.WaitOne()
            b.ULng = Data
            If Environment.Is64BitProcess Then
                Marshal.WriteInt64(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), b.Lng)
            Else
                Marshal.WriteInt64(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), b.Lng)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    Public Function Write(StartIndex As Integer, Data As Double) As Boolean
        Dim b As Bit64_Base

        Try
            Mu.WaitOne()
            b.DF = Data
            If Environment.Is64BitProcess Then
                Marshal.WriteInt64(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), b.Lng)
            Else
                Marshal.WriteInt64(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), b.Lng)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function


    ''' <summary>
    ''' Writes the Int32 byte count, then the bytes; Nothing writes a count of 0, which ReadString
    ''' reads as "". Encoding happens before Mu is taken, so the lock is held only for the copy.
    ''' </summary>
    Public Function Write(StartIndex As Integer, Str As String) As Boolean
        Dim result() As Byte = Array.Empty(Of Byte)()

        If Str IsNot Nothing Then
            result = System.Text.Encoding.Default.GetBytes(Str)
        End If

        Try
            Mu.WaitOne()

            If Environment.Is64BitProcess Then
                Marshal.WriteInt32(New IntPtr(SharePoint.ToInt64 + 4 + StartIndex), result.Length)
                If result.Length > 0 Then
                    Marshal.Copy(result, 0, New IntPtr(SharePoint.ToInt64 + 8 + StartIndex), result.Length)
                End If
            Else
                Marshal.WriteInt32(New IntPtr(SharePoint.ToInt32 + 4 + StartIndex), result.Length)
                If result.Length > 0 Then
                    Marshal.Copy(result, 0, New IntPtr(SharePoint.ToInt32 + 8 + StartIndex), result.Length)
                End If
            End If

            Return True
        Catch ex As Exception
            Return False
        Finally
            Mu.ReleaseMutex()
        End Try
    End Function

    ''' <summary>
    ''' Writing image(0=Darkest, 255 = Lightest)
    ''' </summary>
    ''' <param name="ImageByte">0=Darkest, 255 = Lightest</param>
    Public Function Write(startIndex As Integer, ImageByte As Byte(,)) As Boolean
        ' Dimension 0 is the height and dimension 1 the width. VB arrays are row-major, so the
        ' flat copy puts element (y, x) at y * width + x, the order ReadBitmap expects.
        Dim ImageMs As New IO.MemoryStream
        Dim image() As Byte

        Try
            ' Pinning keeps the garbage collector from moving the array while its address is read;
            ' the handle is freed right after the copy.
            Dim ptrImage As GCHandle = GCHandle.Alloc(ImageByte, GCHandleType.Pinned)
            Dim ptr As IntPtr
            ptr = ptrImage.AddrOfPinnedObject

            ReDim image(ImageByte.Length - 1)
            Marshal.Copy(ptr, image, 0, image.Length)
            ptrImage.Free()

            ' Width, height and pixels are stored by three separate Write calls, each taking Mu on
            ' its own.
            Write(startIndex, CInt(ImageByte.GetLongLength(1)))
            Write(startIndex + 4, CInt(ImageByte.GetLongLength(0)))
            Write(startIndex + 8, image)
            Return True
        Catch ex As Exception
            Return False
        Finally
            ImageMs.Dispose()
        End Try
    End Function

End Class

''' <summary>
''' SharedMemory.Mu: a named Mutex on Windows; off Windows an in-process lock plus a flock on a file
''' beside the mapping, so WaitOne/ReleaseMutex lock across processes. It nests like a Mutex.
''' </summary>
Friend Class ShmLock
    Implements IDisposable
    ''' <summary>
    ''' The Linux C library values for the open flags (O_RDWR 2, O_CREAT &amp;H40), for the flock
    ''' operations and for EINTR (4).
    ''' </summary>
    Friend Const O_RDWR As Integer = 2, O_CREAT As Integer = &H40, LOCK_EX As Integer = 2, LOCK_NB As Integer = 4, LOCK_UN As Integer = 8, EINTR As Integer = 4
    <DllImport("libc", EntryPoint:="open")> Friend Shared Function SysOpen(path As String, flags As Integer, mode As Integer) As Integer
    End Function
    <DllImport("libc", EntryPoint:="close")> Friend Shared Function SysClose(fd As Integer) As Integer
    End Function
    ''' <summary>
    ''' SetLastError lets WaitOne read errno through Marshal.GetLastWin32Error after a failed flock.
    ''' </summary>
    <DllImport("libc", EntryPoint:="flock", SetLastError:=True)> Friend Shared Function Flock(fd As Integer, operation As Integer) As Integer
    End Function
    ''' <summary>
    ''' Set only by the Windows constructor; when it is Nothing, every method takes the flock path.
    ''' </summary>
    Private ReadOnly Mx As System.Threading.Mutex
    ''' <summary>
    ''' Descriptor of the lock file. The flock on it is what keeps other processes out.
    ''' </summary>
    Private Fd As Integer = -1
    ''' <summary>
    ''' Nesting depth of the current holder: only the outermost WaitOne takes the flock, and only
    ''' the matching outermost ReleaseMutex drops it.
    ''' </summary>
    Private Depth As Integer
    ''' <summary>
    ''' Set by Dispose; after that, WaitOne and ReleaseMutex throw ObjectDisposedException.
    ''' </summary>
    Private Closed As Boolean

    Sub New(Mx As System.Threading.Mutex)
        Me.Mx = Mx
    End Sub

    Sub New(LockFile As String)
        ' &H1B6 is mode 0666 (read and write for all, before the umask), and O_CREAT creates the
        ' lock file on first use.
        Fd = SysOpen(LockFile, O_RDWR Or O_CREAT, &H1B6)
    End Sub

    Public Function WaitOne() As Boolean
        If Mx IsNot Nothing Then Return Mx.WaitOne()
        ' Monitor.Enter is re-entrant for the same thread and keeps out other threads of this
        ' process. A flock on the shared Fd would not block them, because the lock belongs to the
        ' open file.
        System.Threading.Monitor.Enter(Me)
        If Closed Then
            System.Threading.Monitor.Exit(Me)
            Throw New ObjectDisposedException("Mu")
        End If
        ' Calling WaitOne twice leaves Depth at 2, but the flock was requested only when Depth
        ' reached 1.
        Depth += 1
        ' A signal (Mono's GC stops threads with one) ends a waiting flock with EINTR: wait again.
        If Depth = 1 Then
            While Flock(Fd, LOCK_EX) <> 0 AndAlso Marshal.GetLastWin32Error() = EINTR
            End While
        End If
        Return True
    End Function

    Public Sub ReleaseMutex()
        If Mx IsNot Nothing Then
            Mx.ReleaseMutex()
        ElseIf Closed OrElse Not System.Threading.Monitor.IsEntered(Me) Then
            Throw New ObjectDisposedException("Mu")
        Else
            Depth -= 1
            ' Going from Depth 2 to 1 keeps the flock; going from 1 to 0 unlocks it before
            ' Monitor.Exit, so the next thread can take both.
            If Depth = 0 Then Flock(Fd, LOCK_UN)
            System.Threading.Monitor.Exit(Me)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Mx IsNot Nothing Then
            Mx.Dispose()
            Return
        End If
        ' Entering waits until no other thread of this process holds the lock. Closing Fd then
        ' drops the flock for other processes, and threads still waiting in WaitOne see Closed and
        ' throw.
        System.Threading.Monitor.Enter(Me)
        If Not Closed Then SysClose(Fd)
        Closed = True
        Depth = 0
        ' Exits every level this thread still holds. After Close's WaitOne and the Enter above the
        ' count is 2, so the loop runs twice.
        While System.Threading.Monitor.IsEntered(Me)
            System.Threading.Monitor.Exit(Me)
        End While
    End Sub
End Class
