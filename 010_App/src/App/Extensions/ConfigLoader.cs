/*
 * Four enums: content types carrying MIME strings through EnumDescription attributes, ten numbered
 * slots, result modes none, single or multiple, and memory or disk storage.
 */
using System;

namespace App.Extensions
{
    enum ContentType
    {
        [EnumDescription("application/json")]
        Json = 0,
        [EnumDescription("application/x-www-form-urlencoded")]
        FormUrlEncoded = 1,
        /// <summary>
        /// Only the Xml MIME string also names a charset.
        /// </summary>
        [EnumDescription("text/xml;charset=utf-8")]
        Xml = 2
    }

    enum Slot
    {
        Slot0 = 0,
        Slot1 = 1,
        Slot2 = 2,
        Slot3 = 3,
        Slot4 = 4,
        Slot5 = 5,
        Slot6 = 6,
        Slot7 = 7,
        Slot8 = 8,
        Slot9 = 9
    }

    enum ResultMode
    {
        None = 0,
        Single = 1,
        Multiple = 2
    }


    enum StorageKind
    {
        Memory = 0,
        Disk = 1
    }
}
