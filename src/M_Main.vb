' Scans the .NET Framework 2.0 machine.config for DbProviderFactories "add" entries whose
' invariant is Pervasive.Data.SqlClient and, on finding a second one, renames an entry's invariant
' with a ".dup" suffix so the name is no longer duplicated. The streaming reader only detects the
' duplicate; the edit is made on a separately loaded XmlDocument, saved to the temp folder, then
' copied over the original with Replace from M_FILEIO.
Imports System.IO
Imports System.Xml
Module M_Main
    <STAThread()> _
    Sub main()
        Application.EnableVisualStyles()
        Application.DoEvents()
        ProcessXMLConfig()
    End Sub

    Sub ProcessXMLConfig()
        Dim DbProviderExists As Boolean = False
        Dim reader As XmlTextReader = Nothing
        Try
            ' If this file is missing, the sub ends without any message.
            Dim sMachineConfig As String = "C:\Windows\Microsoft.NET\Framework\v2.0.50727\CONFIG\machine.config"
            If FileExists(sMachineConfig) Then
                reader = New XmlTextReader(sMachineConfig)
                reader.XmlResolver = Nothing
                ' If the element is absent the reader ends up at end of file and the loop below
                ' does nothing.
                reader.ReadToFollowing("DbProviderFactories")
                While reader.Read()
                    If reader.Name = "add" Then
                        If reader.GetAttribute("invariant") = "Pervasive.Data.SqlClient" Then
                            ' The first matching entry is only counted; a rewrite happens only on
                            ' the second.
                            If DbProviderExists = False Then
                                DbProviderExists = True
                            Else
                                Dim configDoc As New XmlDocument
                                Dim nodeList As XmlNodeList
                                Dim node As XmlNode
                                configDoc.XmlResolver = Nothing
                                configDoc.Load(sMachineConfig)
                                nodeList = configDoc.SelectNodes("//DbProviderFactories/add")
                                If Not nodeList Is Nothing Then
                                    For Each node In nodeList
                                        ' Picks the first add node in document order whose
                                        ' description equals the current entry's, which may be the
                                        ' earlier of two duplicates.
                                        If node.Attributes("description").Value = reader.GetAttribute("description") Then
                                            node.Attributes("invariant").Value = "Pervasive.Data.SqlClient.dup"
                                            configDoc.Save(Environ("Temp") & "\machine.config")
                                            ' The reader still has machine.config open, so it is
                                            ' closed before Replace deletes and overwrites that
                                            ' file.
                                            reader.Close()
                                            If Replace(Environ("TEMP") & "\machine.config", sMachineConfig) = False Then
                                                MsgBox("Failed to copy the " & Environ("Temp") & "\machine.config file to " & sMachineConfig & vbCrLf & "Please manually copy", MsgBoxStyle.OkOnly)
                                            Else
                                                MsgBox("Process complete", MsgBoxStyle.OkOnly)
                                            End If
                                            Exit Sub
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                End While
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If reader IsNot Nothing Then reader.Close()
        End Try
    End Sub

End Module
