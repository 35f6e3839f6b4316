Partial Class FrRevenueCycle
    Inherits bsFormRf

End Class
