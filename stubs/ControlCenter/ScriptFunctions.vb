' STAND-IN for the RMM host's script engine as far as plug-in script functions go: runs an IFunction
' (found by FunctionName) for a computer with the parameters given, and reports the string it returns
' and the script variables it set.
Imports System.Reflection

Public Module ScriptFunctions
    Public Function Names(plugin As Assembly) As String()
        Return Plugins.Create(Of IFunction)(plugin).Select(Function(f) f.FunctionName).ToArray()
    End Function

    ''' <summary>Parameters: computer id first, then up to three more.</summary>
    Public Function Run(host As Host, plugin As Assembly, name As String, params As String()) As String
        Dim f = Plugins.Create(Of IFunction)(plugin).FirstOrDefault(Function(x) String.Equals(x.FunctionName, name, StringComparison.OrdinalIgnoreCase))
        If f Is Nothing Then Return "No script function " & name
        Dim p = params.Concat(Enumerable.Repeat("", 4)).ToArray()
        Dim userVariables As New Hashtable, internalVariables As New Hashtable
        f.Initialize(host)
        Dim result = f.Execute(p(0), p(1), p(2), p(3), userVariables, internalVariables)
        f.Decommission()
        Return result & String.Concat(userVariables.Keys.Cast(Of Object).Select(Function(k) vbLf & k.ToString() & " = " & userVariables(k)?.ToString()))
    End Function

    ''' <summary>The console's dialog: pick a function, type the parameters, see the result.</summary>
    Public Sub ShowDialog(host As Host, plugin As Assembly, computerId As Integer)
        Dim form As New Form With {.Text = "Run script function", .Size = New Drawing.Size(600, 360)}
        Dim pick As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
        pick.Items.AddRange(Names(plugin))
        If pick.Items.Count > 0 Then pick.SelectedIndex = 0
        Dim params As New TextBox With {.Dock = DockStyle.Top, .Text = computerId.ToString()}
        Dim output As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both}
        Dim go As New Button With {.Dock = DockStyle.Top, .Text = "Run (parameters: computer id, then up to three more, separated by spaces)"}
        AddHandler go.Click, Sub()
                                 Try
                                     output.Text = Run(host, plugin, CStr(pick.SelectedItem), params.Text.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)).Replace(vbLf, vbCrLf)
                                 Catch ex As Exception
                                     output.Text = ex.ToString()
                                 End Try
                             End Sub
        form.Controls.AddRange({output, go, params, pick})
        form.Show()
    End Sub
End Module
