Imports System.ComponentModel
Imports System.Reflection

' The start (My.MyApplication) and the art the forms read from their resources.
Public Class StartTests

    <Fact>
    Public Sub Start_form_is_lexstart_and_program_ends_after_the_last_form()
        OnUi(Sub()
            ' My.MyApplication is not public, so it is loaded by name and built through its
            ' non-public constructor (the True argument).
            Dim app As Object = Activator.CreateInstance(GetType(Global.LEX.lexstart).Assembly.GetType("LEX.My.MyApplication", True), True)
            Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
            ' With AfterAllFormsClose, the program keeps running until its last open form closes.
            Assert.Equal(Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose,
                         CType(app.GetType().GetProperty("ShutdownStyle", flags).GetValue(app, Nothing), Microsoft.VisualBasic.ApplicationServices.ShutdownMode))
            ' MainForm is read only after OnCreateMainForm has run, because that is where the
            ' application framework assigns it.
            app.GetType().GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
            Dim mainForm As Form = CType(app.GetType().GetProperty("MainForm", flags).GetValue(app, Nothing), Form)
            Assert.IsType(Of Global.LEX.lexstart)(mainForm)
            ' Disposing the created form means the test leaves no window open.
            mainForm.Dispose()
        End Sub)
    End Sub

    <Fact>
    Public Sub Main_window_image_lists_hold_every_index_the_code_uses()
        Dim res As New ComponentResourceManager(GetType(Global.LEX.lex))
        Dim classIcons As New ImageList()
        ' Loading each designer image stream into a new ImageList lets its image count be checked
        ' without building the main form.
        classIcons.ImageStream = CType(res.GetObject("img_lst.ImageStream"), ImageListStreamer)
        Assert.Equal(123, classIcons.Images.Count)   ' class icons 0-122
        Dim attIcons As New ImageList()
        attIcons.ImageStream = CType(res.GetObject("img_att.ImageStream"), ImageListStreamer)
        Assert.Equal(11, attIcons.Images.Count)      ' attribute icons 0-10
    End Sub

    <Fact>
    Public Sub Hex_conversion_round_trips()
        ' 0, 10 and 255 show zero padding and lowercase output: 0→"00", 10→"0a", 255→"ff".
        Dim octet As Byte() = {&H0, &HA, &HFF}
        Assert.Equal("000aff", Global.LEX.mod_helper_convert.octet_to_hexstr(octet))
        ' Assert.Equal compares the arrays element by element, so the parsed bytes must match the
        ' input exactly.
        Assert.Equal(octet, Global.LEX.mod_helper_convert.hexstr_to_octet("000aff"))
    End Sub

End Class
