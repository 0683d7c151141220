<%@ Control Inherits="UC_News" %>
