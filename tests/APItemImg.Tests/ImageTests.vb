Imports System.IO

Public Class ImageTests
    ' The photo lies in a folder of its own: Mono's file dialog makes thumbnails of the pictures in
    ' the folder it opens on (the working folder, as C:\ is missing) on a thread that waits for the
    ' dialog, and the dialog, answered while that thread runs, waits for the thread: both hang.
    Private Shared Function Photo(ByVal oEnv As Env, ByVal piWidth As Integer) As String
        Dim sFile As String = Path.Combine(oEnv.Folder, "photos", "photo.jpg")
        Env.SaveJpeg(sFile, piWidth, piWidth \ 2)
        Return sFile
    End Function

    <Fact>
    Public Sub SelectedPhotoIsResizedSavedUnderTheCodeAndQueued()
        Using oEnv As New Env("FTPHost", "127.0.0.1", "ImgWidth", "400")
            Dim f = oEnv.Form()
            oEnv.FileName = Photo(oEnv, 1000)
            Env.Click(Env.Items(f)(0))
            Env.Click(f.cmdSelectImage)
            Using oImage As Image = Image.FromFile(Path.Combine(oEnv.AppDir, "ItemJPG", "001_00001.jpg"))
                Assert.Equal({400, 200}, {oImage.Width, oImage.Height})
            End Using
            Assert.True(File.Exists(Path.Combine(oEnv.AppDir, "Upload", "001_00001.jpg")))
            Assert.Equal({"已放入Upload區, 等待上傳:001_00001.jpg"}, oEnv.Messages.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub PhotoNeedsACodeAndWidthOutOfRangeFallsBackTo640()
        Using oEnv As New Env("ImgWidth", "2000")
            Dim f = oEnv.Form()
            Env.Click(f.cmdSelectImage)
            Assert.Equal({"請先設定代碼"}, oEnv.Messages.ToArray())
            oEnv.FileName = Photo(oEnv, 1000)
            Env.Click(Env.Items(f)(0))
            Env.Click(f.cmdSelectImage)
            Using oImage As Image = Image.FromFile(Path.Combine(oEnv.AppDir, "ItemJPG", "001_00001.jpg"))
                Assert.Equal(640, oImage.Width)
            End Using
            Assert.False(File.Exists(Path.Combine(oEnv.AppDir, "Upload", "001_00001.jpg")))
        End Using
    End Sub
End Class
