/*
 * Rental contract print templates; values start at 3, and 1 and 2 are unnamed.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum ModeleDocPrintingEnum : short
    {
        MasterContratLocation3Blocs = 3,
        MasterContratLocation1Blocs = 4
    }
}
