using System;
using System.Collections.Generic;
using System.Linq;
using RuleEvaluator.Data;
using RuleEvaluator.Expressions;

namespace RuleEvaluator.Builder.ExpressionBuilders
{
    /// <summary>
    /// Base class for expression builders. Each expression builder should have an implementation of the Build method which given a <see cref="Conditions_ArrayDB"/> object will produce a logically equivillant <see cref="IExpression"/> object
    /// </summary>
	public abstract class ExpressionBuilder
	{
		/// <summary>
		/// Both fields can be replaced through SetParameters, so one builder instance can be reused
		/// with a different data context or key.
		/// </summary>
		protected ConditionDataDataContext m_cddc;
		protected ConditionKey m_keyType;
        public abstract IExpression BuildExpression(Conditions_ArrayDB exp);

        public ExpressionBuilder(ConditionDataDataContext cddc, ConditionKey keyType)
        {
            m_cddc = cddc;
            m_keyType = keyType;
        }

        public void SetParameters(ConditionDataDataContext cddc, ConditionKey keyType)
        {
            m_cddc = cddc;
            m_keyType = keyType;
        }

        /// <summary>
        /// Returns null for a missing id; for an id with no matching row SingleOrDefault yields
        /// null and reading Tobject throws.
        /// </summary>
        protected string GetObjectName(int? objId)
        {

            if (!objId.HasValue)
            {
                return null;
            }
                return m_cddc.ObjectDBs.SingleOrDefault(obj => obj.onumber == objId).Tobject;
        }

        public static IExpression GetExpressionByOperatorType(int? op, ConditionKey key, object value)
        {
            IExpression retVal = null;
            // A null operator becomes 0 here and so lands in the default branch, throwing like any
            // other unknown code.
            switch(op.GetValueOrDefault())
            {
                //        1 - Equals 2 - Not Equals 3 - Numeric above 4 - Numeric above or equal 5 - Numeric below 6 - Numeric below or equal. 7 - contains 8 - Not contains 9 - Regular expression
                case 1:
                    retVal = new EqualsExpression(key, value);
                    break;
                case 2:
                    // Not Equals and Not Contains reuse the positive expression wrapped in
                    // NotOpOperator rather than having their own classes.
                    retVal = new NotOpOperator(new EqualsExpression(key, value));
                    break;
                case 3:
                    // Each numeric case differs only in its delegate; the stored value is passed
                    // as the second argument of the comparison.
                    retVal = new NumericOperationExpression(key, value, delegate(double x, double y) { return x > y;});
                    break;
                case 4:
                    retVal = new NumericOperationExpression(key, value, delegate(double x, double y) { return x >= y; });
                    break;
                case 5:
                    retVal = new NumericOperationExpression(key, value, delegate(double x, double y) { return x < y; });
                    break;
                case 6:
                    retVal = new NumericOperationExpression(key, value, delegate(double x, double y) { return x <= y; });
                    break;
                case 7:
                    retVal = new ContainsExpression(key, value);
                    break;
                case 8:
                    retVal = new NotOpOperator(new ContainsExpression(key, value));
                    break;
                case 9:
                    retVal = new RegexExpression(key, value);
                    break;
                default:
                    throw new Exception("[ExpressionBuilder:GetExpressionByOperatorType] Unknown operator type code: " + op);
            }

            return retVal;
        }

        // This method may only be called if the KeyType value was initialized (this happens when the object is constracted or by calling SetParameters with the correct values
        public IExpression GetExpressionByOperatorType(int? op, object value)
        {
            // Null is checked here so the error names the real cause instead of reporting unknown
            // code 0 from the static overload.
            if(!op.HasValue)
                throw new Exception("[ExpressionBuilder:GetExpressionByOperatorType] Operator type code cannot be null");
            
            if (m_keyType == null)
                throw new Exception("[ExpressionBuilder:GetExpressionByOperatorType] Key object cannot be null");


            return GetExpressionByOperatorType(op, m_keyType, value);
        }
    }
}
