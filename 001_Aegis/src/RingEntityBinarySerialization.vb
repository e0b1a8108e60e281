' Converts a RingEntity to and from a binary stream, and builds deep copies and byte arrays on top
' of that format. Write emits an Int32 major version, then the Ring through RingSerialization,
' then the fields written by writeFuture. Read reads the version, checks it with
' VersionHelpers.CheckVersion, and hands the rest of the stream to readfuture, which rebuilds the
' Ring with RingFactory and then the fields. The stream carries no field markers, so readfuture
' must read every field in exactly the order and type that writeFuture writes it. Each optional
' object is preceded by a Boolean saying whether it follows, and BinaryStreamClone and ToByteArray
' both write with Version.MostRecent into a MemoryStream.
Imports calmeZo.Utilities.Serialization.Binary

Public Module RingEntityBinarySerialization

    ''' <summary>
    ''' Written as the first Int32 of every record and compared against on read; a record carrying
    ''' any other value is not parsed further.
    ''' </summary>
    Private Const MAJOR_VERSION_RE As Integer = 1

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Function Read(inputStream As IO.Stream) As RingEntity
        Dim re As RingEntity
        Dim majorVersion As Integer

        ' The reader is deliberately not disposed, because disposing a BinaryReader also closes
        ' inputStream, which the caller still owns.
        Dim ser As New IO.BinaryReader(inputStream)
        majorVersion = ser.ReadInt32()
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(MAJOR_VERSION_RE, majorVersion, "RingEntity")

        ' If CheckVersion returns without throwing for a different version, Read returns Nothing
        ' rather than parsing the rest.
        If majorVersion = MAJOR_VERSION_RE Then
            re = readfuture(inputStream)
        Else
            re = Nothing
        End If

        Return re
    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Sub Write(re As RingEntity, outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim ser As IO.BinaryWriter

        ' Both checks run before anything is written, so a rejected entity leaves outputStream
        ' untouched.
        If re Is Nothing Then
            Throw (New Exception("Trying to serialize a null RingEntity"))
        Else
            If (re.Ring Is Nothing) Then
                Throw (New Exception("Trying to serialize a RingEntity containing a null Ring object"))
            End If

            ' Left undisposed for the same reason as in Read: disposing it would close
            ' outputStream.
            ser = New IO.BinaryWriter(outputStream)
            ser.Write(MAJOR_VERSION_RE)
            ' The Ring goes directly to outputStream right after the version header, and
            ' readfuture reads it back with RingFactory.FromBinaryStream before any flag.
            UUBase.Common.Core.RingSerialization.Write(re.Ring, outputStream, saveAsReleaseVersion)
            writeFuture(re, outputStream, saveAsReleaseVersion)
        End If
    End Sub

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Function readfuture(stream As IO.Stream) As RingEntity
        Dim ser As IO.BinaryReader
        Dim re As RingEntity
        Dim r As UUBase.Common.Core.Ring

        ' The reads down to SlotParameters run only when k.agb.awqb(7660) returns False.
        If Not k.agb.awqb(7660) Then
            ser = New IO.BinaryReader(stream)

            ' The ring comes first, matching its position in Write.
            r = UUBase.Common.Core.RingFactory.FromBinaryStream(stream)

            re = New RingEntity(r)
            ' Each Boolean is the presence flag that writeFuture wrote; on False the property is
            ' not assigned here.
            If ser.ReadBoolean() Then
                re.DrillingParameters = New UUBase.RingGeneration.DrillingParameters(stream)
            End If
            If ser.ReadBoolean() Then
                re.LoadingParameters = New UUBase.RingGeneration.LoadingParameters(stream)
            End If
            If ser.ReadBoolean() Then
                re.PrimingParameters = New UUBase.RingGeneration.PrimingParameters(stream)
            End If
            ' EditState was written with CInt, so it comes back as a plain Int32.
            re.EditState = ser.ReadInt32()
            If ser.ReadBoolean() Then
                re.SlotParameters = New UUBase.RingGeneration.SlotParameters(stream)
            End If
        End If
        re.Downholes = ser.ReadBoolean()
        If ser.ReadBoolean() Then re.PivotingRegion = New UUBase.RingGeneration.PivotingRegion2(stream)
        re.UsePivotingRegionAsDrift = ser.ReadBoolean
        re.PivotingRegionIsManual = ser.ReadBoolean
        ' ReadColor must consume exactly the bytes the colour overload of Write produced in
        ' writeFuture, or every later field shifts.
        re.VolumeMeshColor_DEPRECATED = ser.ReadColor()
        If ser.ReadBoolean() Then re.VolumeMesh_DEPRECATED = New AegisMesh(stream)
        If ser.ReadBoolean() Then
            ' Unlike the other optional objects, whose constructors take the stream, the results
            ' are constructed empty and then filled by Read.
            re.VolumeMeshEvaluationResults_DEPRECATED = New Aegis.BlockModelEvaluation.MeshEvaluationResults()
            re.VolumeMeshEvaluationResults_DEPRECATED.Read(stream)
        End If
        re.SlotWasManuallyChanged = ser.ReadBoolean()

        Return re
    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub writeFuture(re As RingEntity, stream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)

        If k.agb.awqb(7664) Then
        Else
            Dim ser As New IO.BinaryWriter(stream)

            ' For each optional member a Boolean presence flag comes first, then the object only
            ' when present; readfuture mirrors this flag-then-object order.
            ser.Write(re.DrillingParameters IsNot Nothing)
            If re.DrillingParameters IsNot Nothing Then re.DrillingParameters.writeToStream(stream, saveAsReleaseVersion)
            ser.Write(re.LoadingParameters IsNot Nothing)
            If re.LoadingParameters IsNot Nothing Then
                re.LoadingParameters.writeToStream(stream, saveAsReleaseVersion)
            End If
            ser.Write(re.PrimingParameters IsNot Nothing)
            If re.PrimingParameters IsNot Nothing Then
                re.PrimingParameters.writeToStream(stream, saveAsReleaseVersion)
            End If
            ser.Write(CInt(re.EditState))
            ser.Write(re.SlotParameters IsNot Nothing)
            If re.SlotParameters IsNot Nothing Then
                re.SlotParameters.writeToStream(stream, saveAsReleaseVersion)
            End If
            ser.Write(re.Downholes)
            ser.Write(re.PivotingRegion IsNot Nothing)
            If re.PivotingRegion IsNot Nothing Then
                re.PivotingRegion.WriteToStream(stream, saveAsReleaseVersion)
            End If
            ser.Write(re.UsePivotingRegionAsDrift)
            ser.Write(re.PivotingRegionIsManual)
            ser.Write(re.VolumeMeshColor_DEPRECATED)
            ser.Write(re.VolumeMesh_DEPRECATED IsNot Nothing)
            If re.VolumeMesh_DEPRECATED IsNot Nothing Then re.VolumeMesh_DEPRECATED.writeToStream(stream, saveAsReleaseVersion)

            ser.Write(re.VolumeMeshEvaluationResults_DEPRECATED IsNot Nothing)
            If re.VolumeMeshEvaluationResults_DEPRECATED IsNot Nothing Then
                re.VolumeMeshEvaluationResults_DEPRECATED.Write(stream, saveAsReleaseVersion)
            End If

            ser.Write(re.SlotWasManuallyChanged)
            ' Flush pushes any bytes the writer still holds into stream before the caller reads or
            ' copies it; the writer is not disposed, so stream stays open.
            ser.Flush()
        End If
    End Sub

    ' Creates a fully independent clone of re that can be changed independently of the original
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Function BinaryStreamClone(re As Aegis.RingEntity) As Aegis.RingEntity
        ' The copy is rebuilt entirely by readfuture from bytes rather than by copying fields, and
        ' Write throws before anything else if re or re.Ring is Nothing.
        Dim stream As New IO.MemoryStream
        Write(re, stream, calmeZo.Aegis.Base.Version.MostRecent)
        ' Rewinding is required, because otherwise Read would start at the end of what Write just
        ' produced.
        stream.Seek(0, IO.SeekOrigin.Begin)
        Return Read(stream)
    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Function ToByteArray(re As RingEntity) As Byte()

        ' A Nothing entity yields this empty array instead of an exception; a non-empty result
        ' always starts with the Int32 version header and can be passed to Read through a
        ' MemoryStream.
        Dim buff As Byte() = New Byte() {}
        If re IsNot Nothing Then
            Using stream As New IO.MemoryStream()
                Write(re, stream, calmeZo.Aegis.Base.Version.MostRecent)
                buff = stream.ToArray()
            End Using
            Return buff
        End If
        Return buff
    End Function

End Module
