/*
 * Both names equal 1, so they compare equal as values.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum EnumTempNumber : short
    {
        NumItemTemporaireForCreateImageStoredList = 1,
        NumAnnonceTemporaireForCreateAnnonce = 1
    }
}
