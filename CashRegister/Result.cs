/*
 * Generic outcome wrapper used by driver operations. A call counts as Successful only when
 * IsSuccess is true and IsFail is false. The Execute overloads let a caller run the next step only
 * after a good result, turning a failure into an exception carrying its Message.
 */
using System;

namespace CashRegister
{
    public class Result<T>
    {
        public bool IsFail { get; set; } = false;
        public T Data { get; set; }

        /// <summary>
        /// Throws a plain Exception with Message when this result is not successful, otherwise
        /// returns whatever the next step returns. Chained calls therefore stop at the first
        /// failure.
        /// </summary>
        public Result<T> Execute(Func<Result<T>> action)
        {
            if (!Successful || IsFail)
            {
                throw new Exception(Message);
            }

            return action();
        }

        public Result<T> Execute(Func<ReceiptModel, Result<T>> action, ReceiptModel receiptModel)
        {
            if (!Successful || IsFail)
            {
                throw new Exception(Message);
            }

            return action(receiptModel);
        }

        public static Result<T> Success()
        {
            return new Result<T>() { IsSuccess = true, Message = "" };
        }
        public static Result<T> Success(T Data)
        {
            return new Result<T>() { IsSuccess = true, Message = "", Data = Data };
        }
        /// <summary>
        /// IsSuccess is set to true here as well, but IsFail makes Successful false.
        /// Fail("x").Successful is therefore false, and Execute throws "x".
        /// </summary>
        public static Result<T> Fail(string message)
        {
            return new Result<T>() { IsSuccess = true, IsFail = true, Message = message };
        }
        /// <summary>
        /// Uses the fixed message "Z_REPORT", so callers can recognize this case by its Message
        /// text.
        /// </summary>
        public static Result<T> FailZReport()
        {
            return new Result<T>() { IsSuccess = true, IsFail = true, Message = "Z_REPORT" };
        }
        public static Result<T> Fail(string message, int errorNumber)
        {
            return new Result<T>() { IsSuccess = true, IsFail = true, Message = message, ErrorNumber = errorNumber };
        }

        /// <summary>
        /// Keeps the message only when success is false. Instance(true, "note") ends up with an
        /// empty Message, and Instance(false, "err") makes Execute throw "err".
        /// </summary>
        public static Result<T> Instance(bool success, string message = "", T data = default(T))
        {
            return new Result<T>() { IsSuccess = success, Message = (success ? "" : message), Data = data };
        }

        public bool Successful
        {
            get
            {
                return IsSuccess && !IsFail;
            }
        }
        public bool IsSuccess { get; set; }
        public string Message { get; set; }
        public int ErrorNumber { get; set; }
    }
}
