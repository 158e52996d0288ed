''' <summary>
''' Reminder shown to the contracts team after an interview is arranged; it only needs closing.
''' </summary>
Public Class InterviewReminder
End Class
