' Defines the periods a booking can be tagged with through BKEvent, giving each member a display
' label read through DataAnnotations.
Imports System.ComponentModel.DataAnnotations

Partial Public Class Booking


    ''' <summary>
    ''' Members have no explicit values, so they are numbered from 0 in declaration order, and
    ''' inserting or reordering one renumbers every member after it.
    ''' </summary>
    Public Enum BookingEvent

        ''' <summary>
        ''' Whole-year periods come first, then one member per quarter.
        ''' </summary>
        <Display(Name:="2018")> Year2018
        <Display(Name:="2019")> Year2019
        <Display(Name:="2020")> Year2020
        <Display(Name:="2021-Q1")> Q12021
        <Display(Name:="2021-Q2")> Q22021
        <Display(Name:="2021-Q3")> Q32021
        <Display(Name:="2021-Q4")> Q42021
        <Display(Name:="2022-Q1")> Q12022
        <Display(Name:="2022-Q2")> Q22022
        <Display(Name:="2022-Q3")> Q32022
        <Display(Name:="2022-Q4")> Q42022
        <Display(Name:="2023-Q1")> Q12023
        <Display(Name:="2023-Q2")> Q22023
        <Display(Name:="2023-Q3")> Q32023
        <Display(Name:="2023-Q4")> Q42023
        <Display(Name:="2024-Q1")> Q12024
        <Display(Name:="2024-Q2")> Q22024
        <Display(Name:="2024-Q3")> Q32024
        <Display(Name:="2024-Q4")> Q42024
        <Display(Name:="2025-Q1")> Q12025
        <Display(Name:="2025-Q2")> Q22025
        <Display(Name:="2025-Q3")> Q32025
        <Display(Name:="2025-Q4")> Q42025
        <Display(Name:="2026-Q1")> Q12026
        <Display(Name:="2026-Q2")> Q22026
        <Display(Name:="2026-Q3")> Q32026
        <Display(Name:="2026-Q4")> Q42026
    End Enum

End Class
