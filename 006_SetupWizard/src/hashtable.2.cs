using System;
using System.Collections;

public class HashTable : Hashtable
{
    /// <summary>
    /// Looks up a key ignoring case and surrounding whitespace by scanning every entry. It returns
    /// null if nothing matches.
    /// </summary>
    public object Item(object key)
    {
        IDictionaryEnumerator ItemEnum = this.GetEnumerator();
        while (ItemEnum.MoveNext())
        {
            if (ItemEnum.Key.ToString().Trim().ToLower() == key.ToString().Trim().ToLower())
            {
                return ItemEnum.Value;
            }
        }
        return null;
    }
}
