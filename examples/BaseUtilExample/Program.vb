Imports System.IO
Imports JalsaTro.BaseUtil

''' <summary>
''' Runs the utility library on what it is given:
''' BaseUtilExample FOLDER [INIFILE SECTION KEY] [TEXT CIPHERKEY]
''' FOLDER is snapshotted, then again after Enter is pressed (change its files in between).
''' </summary>
Public Module Program

    ''' <summary>
    ''' Public, with public fields and the implicit parameterless constructor, so XmlSerializer can
    ''' write it and build it again in XmlDeconvert and ReadXmlFie.
    ''' </summary>
    Public Class Sample
        Public Name As String
        Public Count As Integer
    End Class

    Sub Main(args As String())
        ' With no arguments the current directory is used; making it a full path means the folder
        ' printed, the one snapshotted and the one the XML and trace files go into are all the
        ' same absolute path.
        Dim folder As String = Path.GetFullPath(If(args.Length > 0, args(0), "."))

        ' FileModify: two snapshots and what changed between them
        Dim fm As New FileModify With {.Path = folder}
        ' Each of the two comparisons below gets its own pair of snapshots, taken at the same
        ' moments as the other pair.
        Dim before = fm.GetList(), before2 = fm.GetList()
        Console.WriteLine("Snapshot of {0}: {1} files. Change them, then press Enter.", folder, before.FileInfo.Count)
        ' Blocks until Enter, which gives the user time to change files before the second pair of
        ' snapshots.
        Console.ReadLine()
        Dim after = fm.GetList(), after2 = fm.GetList()
        ' GetModify is shared and receives only the two lists, so the HasAdd and HasDelete
        ' settings on fm cannot affect it.
        For Each kv In FileModify.GetModify(before, after).FileInfo
            Console.WriteLine("GetModify: {0} {1}", kv.Value.Modify, kv.Key)
        Next
        ' Set only after the first comparison, so they apply only to the instance call
        ' GetModifyWithSetting.
        fm.HasAdd = True
        fm.HasDelete = True
        For Each kv In fm.GetModifyWithSetting(before2, after2).FileInfo
            Console.WriteLine("GetModifyWithSetting (HasAdd, HasDelete): {0} {1}", kv.Value.Modify, kv.Key)
        Next

        ' IniText
        If args.Length >= 4 Then
            ' The two replacements bring LF-only and CRLF files to vbNewLine. For example,
            ' "a\r\nb\nc" becomes "a\nb\nc" and then "a\r\nb\r\nc" on Windows. Without the first
            ' step, a CRLF would become CR CR LF.
            Dim ini As String = System.IO.File.ReadAllText(args(1)).Replace(vbCrLf, vbLf).Replace(vbLf, vbNewLine)
            ' The same section and key is read as a string, an integer, a double and a boolean,
            ' each with a fallback of its own type.
            Console.WriteLine("sReadIniText [{0}] {1} = '{2}'", args(2), args(3), IniText.sReadIniText(ini, args(2), args(3), "(default)"))
            Console.WriteLine("iReadIniText = {0}", IniText.iReadIniText(ini, args(2), args(3), -1))
            Console.WriteLine("dReadIniText = {0}", IniText.dReadIniText(ini, args(2), args(3), -1.5))
            Console.WriteLine("bReadIniText = {0}", IniText.bReadIniText(ini, args(2), args(3), False))
        End If

        ' Cipher
        Dim text As String = If(args.Length >= 6, args(4), "パソわんこ")
        ' Text and key come from the arguments only when both are present; with five arguments,
        ' args(4) is ignored and both defaults are used.
        Dim key As String = If(args.Length >= 6, args(5), "secret")
        Dim encrypted As String = Cipher.EncryptString(text, key)
        Console.WriteLine("EncryptString('{0}') = {1}", text, encrypted)
        Console.WriteLine("DecryptString with the key = '{0}'", Cipher.DecryptString(encrypted, key))
        ' Appending one character gives a key that differs from the encrypting key, so this shows
        ' what DecryptString returns for a wrong key.
        Console.WriteLine("DecryptString with a wrong key = '{0}'", Cipher.DecryptString(encrypted, key & "x"))

        ' File: rotation names beside an existing file, full paths
        Dim existing As String = Directory.GetFiles(folder).FirstOrDefault()
        ' FirstOrDefault gives Nothing for a folder with no files, and then no rotation name is
        ' printed.
        If existing IsNot Nothing Then
            Console.WriteLine("GetRotateFileNameWithNumber = {0}", JalsaTro.BaseUtil.File.GetRotateFileNameWithNumber(existing))
            Console.WriteLine("GetRotateFileNameWithDate = {0}", JalsaTro.BaseUtil.File.GetRotateFileNameWithDate(existing, Now))
        End If
        Console.WriteLine("GetFullPath(""data"") = {0}", JalsaTro.BaseUtil.File.GetFullPath("data"))
        Console.WriteLine("IsFullPath(""C:\data"") = {0}, IsFullPath(""data"") = {1}", JalsaTro.BaseUtil.File.IsFullPath("C:\data"), JalsaTro.BaseUtil.File.IsFullPath("data"))

        ' XmlText: to XML and back, to a file and back
        Dim xml As String = XmlText.XmlConvert(New Sample With {.Name = "わんこ", .Count = 3})
        Console.WriteLine(xml)
        Dim back = DirectCast(XmlText.XmlDeconvert(xml, GetType(Sample)), Sample)
        Console.WriteLine("XmlDeconvert: {0} {1}", back.Name, back.Count)
        ' The file is written into FOLDER after both snapshots, so it never appears in the change
        ' lists; WriteXmlFile replaces any existing sample.xml.
        Dim xmlFile As String = Path.Combine(folder, "sample.xml")
        XmlText.WriteXmlFile(back, xmlFile)
        ' Reads back the file just written and casts the result, because ReadXmlFie returns Object
        ' for whatever type is passed.
        Console.WriteLine("ReadXmlFie({0}): {1}", xmlFile, DirectCast(XmlText.ReadXmlFie(GetType(Sample), xmlFile), Sample).Name)

        ' DebugToFile: trace output to a file
        Dim traceFile As String = Path.Combine(folder, "trace.log")
        ' Tracing happens between Open and the end of the Using block, and the file is read only
        ' after the block has ended.
        Using dbg As New JalsaTro.BaseUtil.File.DebugToFile(traceFile)
            dbg.Open()
            Trace.WriteLine("traced at " & Now.ToString())
        End Using
        ' Trim drops the line break that Trace.WriteLine adds.
        Console.WriteLine("DebugToFile wrote: {0}", System.IO.File.ReadAllText(traceFile).Trim())
    End Sub

End Module
