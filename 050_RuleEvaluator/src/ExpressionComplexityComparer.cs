/*
 * Orders expressions by ascending ComplexityScore, so the AND and OR PreProcess sorts place
 * cheaper checks first.
 */
namespace RuleEvaluator
{
    using Expressions;
    using System;
    using System.Collections.Generic;

    public class ExpressionComplexityComparer : IComparer<IExpression>
    {
        public int Compare(IExpression x, IExpression y)
        {
            return x.ComplexityScore().CompareTo(y.ComplexityScore());
        }
    }
}
