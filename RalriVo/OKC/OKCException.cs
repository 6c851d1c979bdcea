/*
 * Exception that carries a LocalErrors code next to its message; the constructor sets the code,
 * and the property can replace it later.
 */
using System;

namespace RalriVo.OKC
{
    public class OKCException : Exception
    {
        private LocalErrors _ErrorCode;

        public LocalErrors ErrorCode
        {
            get { return _ErrorCode; }
            set { _ErrorCode = value; }
        }

        public OKCException(LocalErrors errorCode, string message)
            : base(message) {
                _ErrorCode = errorCode;
        }
    }
}
