Public Class WpV2RLWBmQBO3JDpnF
End Class
