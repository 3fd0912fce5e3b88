Imports System.IO
Imports System.Xml
Imports Xunit

Public Class M_MainTests
    Inherits TempFolderTest

    ' The fixed path is one plain file name in the working folder on Linux.
    Private Const sMachineConfig As String = "C:\Windows\Microsoft.NET\Framework\v2.0.50727\CONFIG\machine.config"

    ''' <summary>
    ''' Builds a config body with the given add entries under
    ''' configuration/system.data/DbProviderFactories.
    ''' </summary>
    Private Shared Function Config(ByVal ParamArray entries() As String) As String
        Return "<configuration><system.data><DbProviderFactories>" & String.Concat(entries) &
            "</DbProviderFactories></system.data></configuration>"
    End Function

    Private Shared Function Entry(ByVal sInvariant As String, ByVal sDescription As String) As String
        Return "<add name=""n"" invariant=""" & sInvariant & """ description=""" & sDescription & """ type=""t"" />"
    End Function

    ''' <summary>
    ''' Returns each add entry's invariant attribute in document order, so the assertions check
    ''' order as well as names.
    ''' </summary>
    Private Function Invariants(ByVal sFile As String) As String()
        Dim configDoc As New XmlDocument
        configDoc.LoadXml(File.ReadAllText(sFile))
        Return configDoc.SelectNodes("//DbProviderFactories/add").Cast(Of XmlNode)().
            Select(Function(node) node.Attributes("invariant").Value).ToArray()
    End Function

    <Fact>
    Sub SecondDuplicateProviderIsRenamed()
        ' Two entries share one invariant, with a different entry between them.
        File.WriteAllText(sMachineConfig, Config(Entry("Pervasive.Data.SqlClient", "first"),
            Entry("System.Data.Odbc", "odbc"), Entry("Pervasive.Data.SqlClient", "second")))
        ' Processing this file shows exactly one message box.
        Assert.Equal(1, CloseBoxes(AddressOf ProcessXMLConfig))
        Dim expected() As String = {"Pervasive.Data.SqlClient", "System.Data.Odbc", "Pervasive.Data.SqlClient.dup"}
        ' Only the later duplicate gets ".dup", and the first one and the other entry keep their
        ' names and order.
        Assert.Equal(expected, Invariants(sMachineConfig))
        ' The file at Folder & "\machine.config" must hold the same list.
        Assert.Equal(expected, Invariants(Folder & "\machine.config"))
    End Sub

    <Fact>
    Sub FileIsLeftAsItWasWithOneEntry()
        Dim sOne As String = Config(Entry("Pervasive.Data.SqlClient", "first"), Entry("System.Data.Odbc", "odbc"))
        File.WriteAllText(sMachineConfig, sOne)
        ' With no duplicate, no message box appears and the file text stays exactly as written.
        Assert.Equal(0, CloseBoxes(AddressOf ProcessXMLConfig))
        Assert.Equal(sOne, File.ReadAllText(sMachineConfig))
    End Sub

    <Fact>
    Sub BadXmlShowsItsErrorAndLeavesTheFile()
        Dim sBad As String = "<configuration><DbProviderFactories><add invariant="
        File.WriteAllText(sMachineConfig, sBad)
        ' The XML stops mid-attribute, so loading fails, the error shows in one box, and the file
        ' text is unchanged.
        Assert.Equal(1, CloseBoxes(AddressOf ProcessXMLConfig))
        Assert.Equal(sBad, File.ReadAllText(sMachineConfig))
    End Sub
End Class
