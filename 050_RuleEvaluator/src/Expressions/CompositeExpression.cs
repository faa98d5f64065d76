namespace RuleEvaluator.Expressions
{
    using System.Collections.Generic;

    using global::RuleEvaluator.Builder.ExpressionBuilders;

    /// <summary>
    /// This class is base for other composite expressions classes (... operators and so on).
    /// </summary>
    public abstract class CompositeExpression : IExpression
    {
        #region Member Abstract Methods

        public abstract bool Evaluate(IContext<ConditionKey> context);

        public abstract double CompositeComplexityScore();

        #endregion

        #region Members

        /// <summary>
        /// List of expressions which exists in this composition (e.g. for AND operator this list will contain every other expression which is part of this composition ).
        /// </summary>
        protected List<IExpression> m_expressions = new List<IExpression>();

        #endregion

        #region Constructor

        /// <summary>
        /// A null array adds no children. A null entry inside the array is kept and will fail
        /// during PreProcess.
        /// </summary>
        public CompositeExpression(params IExpression[] expressions)
        {
            if (expressions != null)
            {
                this.m_expressions.AddRange(expressions);
            }
        }
        #endregion

        #region Member methods

        /// <summary>
        /// Children are preprocessed recursively, so one call on the root prepares the whole tree.
        /// </summary>
        public virtual void PreProcess()
        {
            foreach (IExpression exp in m_expressions)
            { 
                exp.PreProcess();
            }
        }

        public double ComplexityScore()
        {
            // The total is this node's own cost plus the sum of its children's costs. For example,
            // an AND over two leaves scoring 1 and 3 gives SCORE_COMPOSITE_AND plus 4.
            double score = CompositeComplexityScore();
            foreach (IExpression exp in m_expressions)
            {
                score += exp.ComplexityScore();
            }
            return score;
        }

        #endregion
    }
}
