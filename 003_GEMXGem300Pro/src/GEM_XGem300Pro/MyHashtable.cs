/*
 * Wraps Hashtable with add and lookup methods that reject null keys, empty-string keys and
 * non-positive int keys, and never overwrite. A duplicate add returns false and keeps the first
 * value.
 */
using System;

namespace GEM_XGem300Pro
{
    class MyHashtable : System.Collections.Hashtable
    {
        public bool AddV(object key, object value)
        {
            bool bTrue = false;
            if (key == null || value == null || ((key is string) && (key as string == "")))
            {
                return false;
            }

            if (!this.Contains(key)) {
                this.Add(key, value); bTrue = true;
            }
            else {
                value = null;
            }
            return bTrue;
        }

        /// <summary>
        /// Returns null both for a missing key and for an invalid one.
        /// </summary>
        public object GetV(object key)
        {
            object value = null;
            if (key == null || ((key is string) && (key as string == "")))
            {
                return null;
            }

            if (this.Contains(key)){
                value = this[key];
            }

            return value;
        }

        // Int index
        public bool AddV(int key, object value)
        {
            bool bTrue = false;
            if ( value == null || key <= 0)
            {
                return false;
            }

            if (!this.Contains(key))
            {
                this.Add(key, value); bTrue = true;
            }
            else
            {
                value = null;
            }
            return bTrue;
        }

        public object GetV(int key)
        {
            object value = null;

            if (key <= 0)
            {
                return null;
            }

            if (this.Contains(key))
            {
                value = this[key];
            }

            return value;
        }
    }
}
