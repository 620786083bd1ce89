// Stand-in for the Deklarit runtime (written from RALBETO's callers): the exceptions that the
// generated adapters derive their own from and throw when a save or load fails.
using System;
using System.Runtime.Serialization;

namespace Deklarit
{
    /// <summary>The row asked for by key is not in the database.</summary>
    [Serializable]
    public class DataNotFoundException : Exception
    {
        public DataNotFoundException() { }
        public DataNotFoundException(string message) : base(message) { }
        public DataNotFoundException(string message, Exception inner) : base(message, inner) { }
        protected DataNotFoundException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    /// <summary>The stored row no longer holds the values it was loaded with.</summary>
    [Serializable]
    public class DataChangedException : Exception
    {
        public DataChangedException() { }
        public DataChangedException(string message) : base(message) { }
        public DataChangedException(string message, Exception inner) : base(message, inner) { }
        protected DataChangedException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    /// <summary>Another session holds a lock on the row.</summary>
    [Serializable]
    public class DataLockedException : Exception
    {
        public DataLockedException() { }
        public DataLockedException(string message) : base(message) { }
        public DataLockedException(string message, Exception inner) : base(message, inner) { }
        protected DataLockedException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    /// <summary>A row with the same key is already stored.</summary>
    [Serializable]
    public class DuplicateKeyException : Exception
    {
        public DuplicateKeyException() { }
        public DuplicateKeyException(string message) : base(message) { }
        public DuplicateKeyException(string message, Exception inner) : base(message, inner) { }
        protected DuplicateKeyException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    /// <summary>A row refers to a parent row that does not exist.</summary>
    [Serializable]
    public class ForeignKeyNotFoundException : Exception
    {
        public ForeignKeyNotFoundException() { }
        public ForeignKeyNotFoundException(string message) : base(message) { }
        public ForeignKeyNotFoundException(string message, Exception inner) : base(message, inner) { }
        protected ForeignKeyNotFoundException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    /// <summary>A row can't be deleted while other rows refer to it.</summary>
    [Serializable]
    public class InvalidDeleteException : Exception
    {
        public InvalidDeleteException() { }
        public InvalidDeleteException(string message) : base(message) { }
        public InvalidDeleteException(string message, Exception inner) : base(message, inner) { }
        protected InvalidDeleteException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }
}
