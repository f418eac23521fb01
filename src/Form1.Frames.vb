' Builds command frames from form controls and writes them to the serial link held in _rs232. Each
' routine assembles its frame in the shared DataStream field and passes it through
' convert_from_ASCII. It writes the ASCII bytes only when that result is non-empty, then shows
' convert_to_ASCII of the frame in Label68. The address and endchar fields bracket every frame,
' and any failure shows one message box.
Imports DBComm
Imports System.Text
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every TX_ routine overwrites this field, so it only ever holds the most recent frame.
    ''' </summary>
    Dim DataStream As String
    Dim InStream As String

    ''' <summary>
    ''' These are read at send time, so a change affects the next frame; a value of Nothing
    ''' concatenates as an empty string.
    ''' </summary>
    Dim address As String
    Dim endchar As String

    ''' <summary>
    ''' Each TX_ routine sends the same frame: address, "VALVINOR", "&lt;ESC&gt;", a command
    ''' character, the first character of two option lists, the entered text and endchar. Only the
    ''' command character and the controls read differ.
    ''' </summary>
    Private Sub TX_S_Mes8()
        InStream = address
        ' The frame is built inside the Try: an empty combo text makes Substring(0, 1) throw, and
        ' an unpicked item is Nothing, so nothing is sent and the comm-port message is shown.
        Try
            ' For example, with ComboBox24 text "3 Alpha", a selected ComboBox31 item of "B x" and
            ' message "HI", the frame becomes address & "VALVINOR<ESC>73BHI" & endchar.
            DataStream = address & "VALVINOR" & "<ESC>" & "7" & ComboBox24.Text.Substring(0, 1)
            DataStream = DataStream & CType(ComboBox31.SelectedItem, String).Substring(0, 1) & TxtMessage16.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then
                ' Encoding.ASCII turns any character above 127 into '?', so non-ASCII text typed
                ' into the message box goes out as question marks.
                _rs232.Output(System.Text.Encoding.ASCII.GetBytes(DataStream))
            End If

            ' The label is updated even when the empty check skipped the write, so it can show a
            ' frame that was never sent.
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub
    Private Sub TX_NoData()
        InStream = address
        Try
            ' Command character '-', read from ComboBox44, ComboBox47 and TxtMessage17.
            DataStream = address & "VALVINOR" & "<ESC>" & "-" & ComboBox44.Text.Substring(0, 1)
            DataStream = DataStream & CType(ComboBox47.SelectedItem, String).Substring(0, 1) & TxtMessage17.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then
                _rs232.Output(System.Text.Encoding.ASCII.GetBytes(DataStream))
            End If

            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub
    Private Sub TX_Min()

        InStream = address
        Try
            ' Command character '.', read from ComboBox45, ComboBox48 and TxtMessage18.
            DataStream = address & "VALVINOR" & "<ESC>" & "." & ComboBox45.Text.Substring(0, 1)
            DataStream = DataStream & CType(ComboBox48.SelectedItem, String).Substring(0, 1) & TxtMessage18.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then
                _rs232.Output(System.Text.Encoding.ASCII.GetBytes(DataStream))
            End If
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub
    Private Sub TX_Max()
        InStream = address
        Try
            ' Command character '/', read from ComboBox46, ComboBox49 and TxtMessage19.
            DataStream = address & "VALVINOR" & "<ESC>" & "/" & ComboBox46.Text.Substring(0, 1)
            DataStream = DataStream & CType(ComboBox49.SelectedItem, String).Substring(0, 1) & TxtMessage19.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then
                _rs232.Output(System.Text.Encoding.ASCII.GetBytes(DataStream))
            End If

            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub
    Private Sub TX_Mon1()
        InStream = address
        Try
            ' Command character 'J'; the payload comes from TextBox4 rather than a TxtMessage box.
            DataStream = address & "VALVINOR" & "<ESC>" & "J" & ComboBox37.Text.Substring(0, 1)
            DataStream = DataStream & CType(ComboBox40.SelectedItem, String).Substring(0, 1) & TextBox4.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then
                _rs232.Output(System.Text.Encoding.ASCII.GetBytes(DataStream))
            End If

            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub
    Private Sub TX_Mon2()
        InStream = address
        Try
            ' Command character 'K', read from ComboBox39, ComboBox41 and TextBox5.
            DataStream = address & "VALVINOR" & "<ESC>" & "K" & ComboBox39.Text.Substring(0, 1)
            DataStream = DataStream & CType(ComboBox41.SelectedItem, String).Substring(0, 1) & TextBox5.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then
                _rs232.Output(System.Text.Encoding.ASCII.GetBytes(DataStream))
            End If
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub
End Class
