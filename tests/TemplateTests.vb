''' <summary>
''' Starts the main form as the program does and checks the player templates from the settings
''' file. Each test begins with the settings file as it was shipped.
''' </summary>
<Collection("Form")>
Public Class TemplateTests

    ''' <summary>
    ''' The shipped settings file is restored before each test, because closing a form saves into
    ''' it.
    ''' </summary>
    Public Sub New()
        FormDriver.ResetSettings()
    End Sub

    <Fact>
    Public Sub StartShowsTheLastChosenTemplate()
        ' The shipped file lists the makers Generic and Pocket, with Midi 176x220 last chosen.
        Dim form As frmMain = StartForm()
        Assert.Equal(New Object() {"Generic", "Pocket"}, form.ComboBox6.Items.Cast(Of Object)().ToArray())
        Assert.Equal("Generic", form.ComboBox6.SelectedItem)
        Assert.Equal(New Object() {"Midi 176x220", "Mini 128x160"}, form.ComboBox1.Items.Cast(Of Object)().ToArray())
        Assert.Equal("Midi 176x220", form.ComboBox1.SelectedItem)
        Assert.Equal("176", form.TextBox2.Text)
        Assert.Equal("220", form.TextBox1.Text)
        Assert.Equal("DejaVu Sans", form.ComboBox5.SelectedItem)
        Assert.Equal(10, form.ComboBox4.SelectedItem)
        form.Close()
    End Sub

    <Fact>
    Public Sub ChangedTemplateIsThereAfterTheNextStart()
        Dim form As frmMain = StartForm()
        ' The changed width is saved into Midi's row when the maker changes. Closing the form
        ' saves Pocket as last chosen, with font size 14.
        form.TextBox2.Text = "200"
        form.ComboBox6.SelectedItem = "Pocket"
        Assert.Equal("Pocket 240x320", form.ComboBox1.SelectedItem)
        Assert.Equal("240", form.TextBox2.Text)
        form.ComboBox4.SelectedItem = 14
        form.Close()

        form = StartForm()
        Assert.Equal("Pocket", form.ComboBox6.SelectedItem)
        Assert.Equal("Pocket 240x320", form.ComboBox1.SelectedItem)
        Assert.Equal(14, form.ComboBox4.SelectedItem)
        ' Switching back to Generic reloads Midi with the width of 200 saved before the restart.
        form.ComboBox6.SelectedItem = "Generic"
        Assert.Equal("Midi 176x220", form.ComboBox1.SelectedItem)
        Assert.Equal("200", form.TextBox2.Text)
        form.Close()
    End Sub

End Class
