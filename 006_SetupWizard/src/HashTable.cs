/*
 * Looks up values by comparing keys as trimmed, lower-cased strings, returning null when nothing
 * matches.
 */
using System;
using System.Collections;

public class HashTable: Hashtable 
{
	public object Item( object key )
	{
		IDictionaryEnumerator i = GetEnumerator();
		while(i.MoveNext())
		{
			if( i.Key.ToString().Trim().ToLower() == key.ToString().Trim().ToLower() )
			{
				return i.Value;
			}
		}
		return null;
	}
}
