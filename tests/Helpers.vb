Imports System.IO
Imports System.Windows.Forms
Imports Xunit

' The tests set the working folder and Temp/TEMP, which belong to the whole process.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives each test a fresh temporary folder as its working folder and as Temp/TEMP, and closes the
''' message boxes that the code under test shows.
''' </summary>
Public MustInherit Class TempFolderTest
    Implements IDisposable

    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly startFolder As String = Directory.GetCurrentDirectory()

    Protected Sub New()
        Directory.CreateDirectory(Folder)
        Directory.SetCurrentDirectory(Folder)
        Environment.SetEnvironmentVariable("Temp", Folder)
        Environment.SetEnvironmentVariable("TEMP", Folder)
    End Sub

    ''' <summary>
    ''' Runs action, closing each form it opens once it appears; returns how many were closed.
    ''' </summary>
    Protected Shared Function CloseBoxes(ByVal action As Action) As Integer
        Dim closed As Integer = 0
        Using closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub()
                                        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            box.Close()
                                            closed += 1
                                        Next
                                    End Sub
            closer.Start()
            action()
        End Using
        Return closed
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(startFolder)
        Directory.Delete(Folder, True)
    End Sub
End Class
