/*
 * General-settings keys as short; AppContext, valued 1, is the only member.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public enum EnumParametrageGeneral:short
    {
        AppContext = 1
    }
}
