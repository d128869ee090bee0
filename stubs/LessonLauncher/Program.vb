' Stand-in for the lesson launcher, not the real one. The lesson images copy it from m\tasks\1.bin
' into a lesson folder as Launch_Story.exe and start it there; the real launcher plays the lesson,
' this one only says which lesson folder it was started from, and ends.
Module Program

    Sub Main()
        MsgBox("Lesson started from " & AppDomain.CurrentDomain.BaseDirectory, MsgBoxStyle.Information, "Lesson")
    End Sub

End Module
