namespace MelriVio
{
    /// <summary>
    /// Identifies user-renamable labels; keep numbers fixed once values are saved.
    /// </summary>
    public enum ValueKind
    {
        ServiceItemsTabText = 0,
        ServiceItemText = 1,
        CounterText = 2,
        SerialNumberText = 3,
        PlateText = 4,
        ServiceItemsTab = ServiceItemsTabText,
        ServiceItem = ServiceItemText,
        Counter = CounterText,
        SerialNumber = SerialNumberText,
        CompanySerialNo = SerialNumberText,
        SerialNumberFieldLabel = SerialNumberText,
        PlateNumber = PlateText,
        LicensePlateNo = PlateText,
        Registration = PlateText,
        PlateFieldLabel = PlateText,
    }
}
